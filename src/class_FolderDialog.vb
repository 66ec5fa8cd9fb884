Imports System.IO

Public Class class_FolderDialog
    Implements IDisposable
    ''' <summary>
    ''' Shows a folder browser, starting at the path in tb if there is one. If the user confirms an
    ''' allowed folder, the path is written back into tb; on cancel or a refused folder, tb keeps
    ''' its old text.
    ''' </summary>
    Public Sub holePfad(ByVal tb As TextBox)
        Dim dlg As New FolderBrowserDialog()
        Dim result As DialogResult

        ' Only non-empty text is used as the start folder; an empty box leaves the dialog at its
        ' default start location.
        If tb.Text <> "" Then
            dlg.SelectedPath = tb.Text
        End If
        result = dlg.ShowDialog()

        If (result = DialogResult.OK) Then
            Dim fileName As String = dlg.SelectedPath
            Try
                ' A path is refused if it is exactly "C:\" or contains "C:\Windows" anywhere, so
                ' "C:\Windows\Temp" is refused while "C:\Data" is accepted.
                If fileName = "C:\" Or fileName.IndexOf("C:\Windows") > -1 Then
                    MsgBox("Bitte wählen Sie ein anderes Verzeichnis." & vbNewLine & "Root C:\ und Verzeichnisse unter C:\Windows" & vbNewLine & "sind aus Sicherheitsgründen nicht erlaubt.")
                Else
                    tb.Text = fileName
                End If
            Catch ex As Exception
                MessageBox.Show("An error occurred while attempting to load the file. The error is:" & _
                    System.Environment.NewLine & ex.ToString & System.Environment.NewLine)
            End Try
        End If
        ' Runs after both the OK and cancel paths, so the dialog is released either way.
        dlg.Dispose()

    End Sub

    Private disposedValue As Boolean = False
    ''' <summary>
    ''' Holds no resources of its own, so the only effect is setting the flag.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

            End If
        End If

        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
