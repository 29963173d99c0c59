Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text.RegularExpressions
Imports Xunit

' Runs against the site that stubs/serve keeps up on http://localhost/.
Public Class UploadTests
    Private Shared ReadOnly Client As New HttpClient With {.BaseAddress = New Uri("http://localhost/")}

    ' Gets the page and posts its form back as a browser does, with the chosen way and file (none when fileName is "").
    Private Shared Async Function PostAsync(way As String, fileName As String, content As Byte()) As Task(Of String)
        Dim page = Await Client.GetStringAsync("Default.aspx")
        Dim form As New MultipartFormDataContent()
        For Each name In {"__VIEWSTATE", "__EVENTVALIDATION"}
            form.Add(New StringContent(Regex.Match(page, "id=""" & name & """ value=""([^""]*)""").Groups(1).Value), name)
        Next
        form.Add(New StringContent(way), "RadioButtonList1")
        form.Add(New StringContent("Upload"), "Button2")
        Dim file As New ByteArrayContent(content)
        file.Headers.ContentType = New MediaTypeHeaderValue("image/png")
        file.Headers.ContentDisposition = New ContentDispositionHeaderValue("form-data") With {.Name = """FileUpload1""", .FileName = """" & fileName & """"}
        form.Add(file)
        Dim response = Await Client.PostAsync("Default.aspx", form)
        Return Await response.Content.ReadAsStringAsync()
    End Function

    ' Each way of making the folder, and a name with markup and a character that the address must escape.
    <Theory>
    <InlineData("0", "way0.png", "way0.png", "way0.png")>
    <InlineData("1", "<i>#1.png", "&lt;i&gt;#1.png", "%3Ci%3E%231.png")>
    Public Async Function UploadSavesTheFileAndShowsIt(way As String, name As String, shown As String, escaped As String) As Task
        Dim content = Guid.NewGuid().ToByteArray()
        Dim page = Await PostAsync(way, name, content)
        Assert.Contains($"<span id=""Label1"">File name: {shown}<br>File Size: 16 bytes<br>Content type: image/png</span>", page)
        Dim src = WebUtility.HtmlDecode(Regex.Match(page, "<img id=""Image1"" src=""([^""]+)""").Groups(1).Value)
        Assert.Matches($"^/Uploads/\d{{8}}-\d{{6}}/{Regex.Escape(escaped)}$", src)
        Assert.Equal(content, Await Client.GetByteArrayAsync(src))
    End Function

    <Fact>
    Public Async Function PostWithNoFileSaysSoAndShowsNoImage() As Task
        Dim page = Await PostAsync("1", "", {})
        Assert.Contains("<span id=""Label1"">ファイルが未指定.</span>", page)
        Assert.DoesNotContain("id=""Image1""", page)
    End Function

    ' A name too long to save, and a script that the server would run.
    <Theory>
    <InlineData(300, ".png")>
    <InlineData(1, ".Aspx")>
    Public Async Function FailedSaveShowsTheErrorAndNoImage(length As Integer, extension As String) As Task
        Dim page = Await PostAsync("1", New String("x"c, length) & extension, {1})
        Assert.Matches("<span id=""Label1"">ERROR: .+</span>", page)
        Assert.DoesNotContain("id=""Image1""", page)
    End Function
End Class
