' Reads and writes whole text files. The Ini pair builds its path from the executable's folder
' plus the given name, while schreibeInternetSeite and leseDatei use the path as given. Each write
' creates or overwrites the file and passes the text to AddText, which encodes it as UTF-8. Each
' read returns the full content through a StreamReader. Dispose only sets a flag that no other
' method checks.
Imports System.IO
Imports System.Text


Public Class class_save_read
    Implements IDisposable

#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' So ermitteln sie redundante Aufrufe.

    Sub schreibeInternetSeite(ByVal nameIni As String, ByVal inpuText As String)
        Dim path As String = nameIni


        ' File.Create truncates an existing file, so earlier content is replaced, not appended to.
        Using fs1 As FileStream = File.Create(path)


            AddText(fs1, inpuText)
        End Using


    End Sub
    Sub schreibeIni(ByVal nameIni As String, ByVal inpuText As String)
        ' The name is joined with a backslash, so it may also name a subfolder below the
        ' executable's folder.
        Dim iniPath As String = Path.GetDirectoryName(Application.ExecutablePath) & "\" & nameIni

        Using fs1 As FileStream = File.Create(iniPath)


            AddText(fs1, inpuText)
        End Using

    End Sub


    ''' <summary>
    ''' Write errors are passed on to the caller.
    ''' </summary>
    Private Shared Sub AddText(ByVal fs As FileStream, ByVal value As String)
        Dim info As Byte() = New UTF8Encoding(True).GetBytes(value)
        ' Eigentliches schreiben des Programms.
        fs.Write(info, 0, info.Length)
        ' This closes the caller's stream, so nothing more can be written to it after AddText
        ' returns.
        fs.Dispose()
    End Sub


    Function leseIni(ByVal nameIni As String) As String
        Dim iniPath As String = Path.GetDirectoryName(Application.ExecutablePath) & "\" & nameIni

        ' A missing file raises an exception that reaches the caller, since nothing here catches
        ' it.
        Using sr As StreamReader = New StreamReader(iniPath)


            leseIni = sr.ReadToEnd()
        End Using
    End Function
    Function leseDatei(ByVal nameIni As String) As String
        ' The empty default is kept only if ReadToEnd finds an empty file.
        leseDatei = ""
        Dim path As String = nameIni

        Using sr As StreamReader = New StreamReader(path)


            leseDatei = sr.ReadToEnd()
        End Using
    End Function

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in Dispose(ByVal disposing As Boolean) weiter oben ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
