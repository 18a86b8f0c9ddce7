' Drives the running site over HTTP as a browser does: each postback sends the page's hidden state
' fields back with the visible ones. The address comes from MADLIB_PORT, as in run.sh. The page
' opening at all also shows that Global.asax loaded the application class Madlib.Global.
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

Public Class MadLibTests
    ''' <summary>
    ''' One client is shared by all tests and all their requests.
    ''' </summary>
    Private Shared ReadOnly Client As New HttpClient()
    ''' <summary>
    ''' Falls back to port 8080 when MADLIB_PORT is unset, so the tests still run against a locally
    ''' started site.
    ''' </summary>
    Private Shared ReadOnly Site As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("MADLIB_PORT"), "8080") & "/"
    ''' <summary>
    ''' Names lack the txt prefix; the tests add it when building control names.
    ''' </summary>
    Private Shared ReadOnly TextBoxes As String() = {"Name", "Date", "Number", "Verb", "Occupation"}

    Private Shared Function Open() As String
        ' Blocks on .Result, so each test runs its requests strictly in order.
        Return Client.GetStringAsync(Site & "MadLib.aspx").Result
    End Function

    ' Posts the hidden fields of page, the given name/value pairs and a click on button.
    Private Shared Function Post(page As String, button As String, ParamArray fields As String()) As String
        Dim form As New Dictionary(Of String, String)
        ' Matches only hidden inputs whose attributes come in the order type, name, id, value.
        ' Values are HTML-decoded so they are posted as the raw text, e.g. &amp; goes back as &.
        For Each m As Match In Regex.Matches(page, "type=""hidden"" name=""(\w+)"" id=""\w+"" value=""([^""]*)""")
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' Fields are read as name/value pairs, so an odd count would index past the end and throw.
        For i = 0 To fields.Length - 1 Step 2
            ' A pair with the same name as a hidden field replaces its value.
            form(fields(i)) = fields(i + 1)
        Next
        ' The posted value drops the three-letter prefix, e.g. cmdWrite becomes Write, the caption
        ' the page gives the button.
        form(button) = button.Substring(3)
        Dim response = Client.PostAsync(Site & "MadLib.aspx", New FormUrlEncodedContent(form)).Result
        ' Any non-success status throws, failing the test instead of asserting on an error page.
        response.EnsureSuccessStatusCode()
        Return response.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub OpensWithEveryControl()
        Dim page = Open()
        For Each label In {"Name", "Date", "Fruit", "Number", "Emotion", "Verb", "Occupation", "Result"}
            ' Each label span's id is lbl followed by the label name.
            Assert.Contains("<span id=""lbl" & label & """>", page)
        Next
        For Each box In TextBoxes
            Assert.Contains("<input type=""text"" name=""txt" & box & """", page)
        Next
        For Each control In {"<select name=""cboFruit""", "type=""radio"" name=""rlstEmotion""", "<img id=""imgHead"" src=""head.png""",
                             "type=""submit"" name=""cmdWrite"" value=""Write""", "type=""submit"" name=""cmdClear"" value=""Clear"""}
            Assert.Contains(control, page)
        Next
        Assert.Equal("image/png", Client.GetAsync(Site & "head.png").Result.Content.Headers.ContentType.MediaType)
    End Sub

    <Fact>
    Public Sub WriteGivesTheDiaryEntry()
        ' The ampersand checks that typed text comes back HTML-encoded in the result.
        Dim page = Post(Open(), "cmdWrite", "txtName", "Tom & Jerry", "txtDate", "Monday", "txtNumber", "3", "txtVerb", "eat",
                        "txtOccupation", "chef", "cboFruit", "Apple", "rlstEmotion", "happy")
        ' The date is formatted in the test process's culture, so this matches only if the server
        ' shares that culture and day.
        Assert.Contains("<span id=""lblResult"">Diary of Tom &amp; Jerry for " & DateTime.Today.ToString() & "<br>On Monday I started " &
                        "to program in Visual Basic.NET. I'm happy! I think I'm going to go out and eat my new 3 PicoHertz Apple " &
                        "and become a chef.</span>", page)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheTypedFieldsAndKeepsThePicks()
        Dim typed = {"txtName", "Ann", "txtDate", "Friday", "txtNumber", "7", "txtVerb", "fly", "txtOccupation", "pilot",
                     "cboFruit", "Banana", "rlstEmotion", "sad"}
        ' Clear is posted with the same typed values, so it must empty the boxes even though text
        ' arrives with the click.
        Dim cleared = Post(Post(Open(), "cmdWrite", typed), "cmdClear", typed)
        For Each box In TextBoxes
            ' The pattern has id= right after the name, so a box rendered with a value in that
            ' place would not match.
            Assert.Contains("<input type=""text"" name=""txt" & box & """ id=", cleared)
        Next
        Assert.Contains("<span id=""lblResult""></span>", cleared)
        Assert.Contains("selected=""selected"" value=""Banana""", cleared)
        Assert.Contains("value=""sad"" checked=""checked""", cleared)

        ' Writing from the emptied fields still gives an entry, with each typed place blank.
        Dim again = Post(cleared, "cmdWrite", "txtName", "", "txtDate", "", "txtNumber", "", "txtVerb", "", "txtOccupation", "",
                         "cboFruit", "Banana", "rlstEmotion", "sad")
        ' Each blank place leaves its surrounding spaces, e.g. two spaces after Diary of.
        Assert.Contains(">Diary of  for " & DateTime.Today.ToString() & "<br>On  I started to program in Visual Basic.NET. I'm sad! " &
                        "I think I'm going to go out and  my new  PicoHertz Banana and become a .</span>", again)
    End Sub
End Class
