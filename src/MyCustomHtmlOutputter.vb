' Receives each part of an HTML export as a stream and copies it to a new, randomly numbered file
' in the application's ReportOutput folder, returning that file's path. The constructor resolves
' the folder once from the request context. OutputHtmlData picks an extension by output kind,
' GenUniqueFileNameWithExtension finds an unused name and WriteStreamToStream copies the bytes.
' The main page's path is kept in mainPage for the caller to read after the export.
Imports System.Web
Imports System.Text

Imports GrapeCity.ActiveReports.Export.Html

Public Class MyCustomHtmlOutputter
    Implements IOutputHtml

    Private context As HttpContext = Nothing
    Private dirToSave As IO.DirectoryInfo = Nothing
    ''' <summary>
    ''' Stays empty until an HtmlPage output arrives; a later HtmlPage output overwrites it.
    ''' </summary>
    Public mainPage As String = ""

    Public Sub New(ByVal context As HttpContext)
        If context Is Nothing Then Throw New ArgumentNullException("context")
        Me.context = context
        ' MapPath resolves ReportOutput relative to the current request. The folder is not created
        ' here, so FileStream throws DirectoryNotFoundException if it is missing.
        Dim directoryPath As String = context.Server.MapPath("ReportOutput")
        dirToSave = New IO.DirectoryInfo(directoryPath)
    End Sub


    Public Function OutputHtmlData(ByVal info As HtmlOutputInfoArgs) As String Implements IOutputHtml.OutputHtmlData
        Dim uniqueFilePath As String = ""

        Select Case info.OutputKind

            Case HtmlOutputKind.BookmarksHtml
                ' Bookmarks are not written to disk; the caller gets Nothing as the path.
                Return Nothing
            Case HtmlOutputKind.FramesetHtml
                uniqueFilePath = GenUniqueFileNameWithExtension(".html")
                Using fs As New System.IO.FileStream(uniqueFilePath, System.IO.FileMode.CreateNew)
                    WriteStreamToStream(info.OutputStream, fs)
                End Using
            Case HtmlOutputKind.HtmlPage
                mainPage = GenUniqueFileNameWithExtension(".html")
                Using fs As New System.IO.FileStream(mainPage, System.IO.FileMode.CreateNew)
                    WriteStreamToStream(info.OutputStream, fs)
                End Using
                Return mainPage

            Case HtmlOutputKind.ImageJpg
                uniqueFilePath = GenUniqueFileNameWithExtension(".jpg")

                Using fs As New System.IO.FileStream(uniqueFilePath, System.IO.FileMode.CreateNew)
                    WriteStreamToStream(info.OutputStream, fs)
                End Using


            Case HtmlOutputKind.ImagePng
                uniqueFilePath = GenUniqueFileNameWithExtension(".png")
                Using f As New System.IO.FileStream(uniqueFilePath, System.IO.FileMode.CreateNew)
                    WriteStreamToStream(info.OutputStream, f)
                End Using
            Case Else
                uniqueFilePath = GenUniqueFileNameWithExtension(".html")
                Using f As New System.IO.FileStream(uniqueFilePath, System.IO.FileMode.CreateNew)
                    WriteStreamToStream(info.OutputStream, f)
                End Using
        End Select

        Return uniqueFilePath
    End Function


    Private Sub WriteStreamToStream(ByVal sourceStream As IO.Stream, ByVal targetStream As IO.Stream)

        ' Get the size of the file to process
        Dim totalByteCount As Integer = CInt(sourceStream.Length)
        ' VB sizes arrays by upper bound, so this holds totalByteCount + 1 bytes; only the first
        ' totalByteCount are written out.
        Dim buffer As Byte() = New Byte(totalByteCount) {}

        ' Rewinds first, so the copy starts at byte zero whatever position the stream was left at.
        sourceStream.Seek(0, System.IO.SeekOrigin.Begin)
        sourceStream.Read(buffer, 0, totalByteCount)

        targetStream.Write(buffer, 0, totalByteCount)
    End Sub

    Private Function GenUniqueFileNameWithExtension(ByVal extensionWithDot As String) As String
        Dim random As New Random()
        Dim fileName As String = ""
        Dim unique As Boolean = False
        Dim randomInt As Integer = 0

        'Create a random file name
        While (unique = False)
            ' Random.Next gives a non-negative Integer. For 12345 and ".png", the name is the
            ' folder path, a separator and 12345.png.
            randomInt = random.Next()
            Dim sb As New StringBuilder()
            sb.Append(dirToSave.FullName)
            sb.Append(System.IO.Path.DirectorySeparatorChar)
            sb.Append(randomInt.ToString())
            sb.Append(extensionWithDot)
            fileName = sb.ToString()

            ' Check the file name is unique
            If System.IO.File.Exists(fileName) = False Then
                unique = True
            Else
                unique = False
            End If
        End While

        Return fileName
    End Function

    Public Sub Finish() Implements IOutputHtml.Finish
    End Sub

End Class
