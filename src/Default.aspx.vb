Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class _Default
    Inherits System.Web.UI.Page

    ' Files that the web server or Windows would run; none is stored where /Uploads serves it.
    Private Shared ReadOnly ExecutableExtensions() As String = {".asa", ".asax", ".ascx", ".ashx", ".asmx", ".asp", ".aspx", ".axd", ".bat", ".cer", ".cgi", ".cmd", ".com", ".config", ".cshtml", ".dll", ".exe", ".js", ".msi", ".php", ".pl", ".ps1", ".py", ".scr", ".shtml", ".svc", ".vbhtml", ".vbs", ".wsf"}

    ''' <summary>
    ''' Saves the posted file into a new folder named from the current time to the second, so two
    ''' uploads in the same second share one folder.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fileName As String
        fileName = Format(Now(), "yyyyMMdd-HHmmss")

        If FileUpload1.HasFile Then
            ' A selected value of 0 creates the folder through the Scripting.FileSystemObject COM
            ' object, and any other value uses DirectoryInfo; both skip creation when the folder
            ' already exists.
            If RadioButtonList1.SelectedValue = 0 Then
                Dim fso As Object
                fso = CreateObject("Scripting.FileSystemObject")
                If fso.folderExists("C:\Uploads\" & fileName) = False Then
                    fso.createfolder("C:\Uploads\" & fileName)
                End If
                KillComObject(fso)
            Else
                Dim di As New DirectoryInfo("C:\Uploads\" & fileName)
                If Not di.Exists Then
                    di.Create()
                End If
            End If
            Try
                ' Trailing dots and spaces are trimmed before the extension is taken, so
                ' "run.aspx. " still matches ".aspx"; lowercasing makes the match
                ' case-insensitive, and the throw jumps to the Catch.
                If Array.IndexOf(ExecutableExtensions, Path.GetExtension(FileUpload1.FileName.TrimEnd("."c, " "c)).ToLowerInvariant()) >= 0 Then
                    Throw New InvalidOperationException("この種類のファイルはアップロードできません.")
                End If
                FileUpload1.SaveAs("C:\Uploads\" & fileName & "\" & FileUpload1.FileName)
                ' The client-supplied name and content type are HTML-encoded because the label
                ' renders raw markup.
                Label1.Text = "File name: " _
                   & Server.HtmlEncode(FileUpload1.PostedFile.FileName) & "<br>" & _
                    "File Size: " _
                   & FileUpload1.PostedFile.ContentLength & " bytes<br>" & _
                    "Content type: " _
                   & Server.HtmlEncode(FileUpload1.PostedFile.ContentType)
                ' Escaping the name keeps spaces or '#' from breaking the image link.
                Image1.ImageUrl = "/Uploads/" & fileName & "/" & Uri.EscapeDataString(FileUpload1.FileName)
                Image1.Visible = True
            Catch Ex As Exception
                ' Any failure, including a rejected extension or a failed save, hides the image
                ' and shows the encoded message.
                Label1.Text = "ERROR: " & Server.HtmlEncode(Ex.Message.ToString())
                Image1.Visible = False
            End Try
        Else
            Label1.Text = "ファイルが未指定."
        End If
    End Sub

    ''' <summary>
    ''' Releases until the COM reference count reaches zero, ignores errors, and clears the caller's
    ''' variable through ByRef.
    ''' </summary>
    Private Sub KillComObject(ByRef comObj As Object)
        Try
            Do While (comObj IsNot Nothing) AndAlso Marshal.IsComObject(comObj) AndAlso Marshal.ReleaseComObject(comObj) > 0
            Loop
        Catch
        Finally
            comObj = Nothing
        End Try
    End Sub
End Class
