''' <summary>
''' Wraps Form1.OpenFileDialog1 for picking files under the web folder given in TextBox2.
''' </summary>
Public Class class_openFileDialog : Implements IDisposable

    Dim filter As String

    ''' <summary>
    ''' The filter is kept and applied on each getUrl call, since the dialog is shared.
    ''' </summary>
    Public Sub New(ByVal filterI)
        filter = filterI
    End Sub

    ''' <summary>
    ''' Returns Nothing when the dialog is cancelled and "" when the file lies outside the web
    ''' folder. Otherwise it returns the full path.
    ''' </summary>
    Public Function getUrl()
        Form1.OpenFileDialog1.Filter = filter

        Dim fileName As String = ""

        If (Form1.OpenFileDialog1.ShowDialog() = DialogResult.OK) Then
            ' The path has to start with the folder text. The comparison is case sensitive, as is
            ' the cut of the web root when the page is written.
            If Not Form1.OpenFileDialog1.FileName.StartsWith(Form1.TextBox2.Text.Trim, StringComparison.Ordinal) Then
                Using mDial As New class_message_dialog
                    mDial.achtung("Bitte legen Sie die Bilder unterhalb" & vbNewLine & "des angegebenen Webverzeichnis " & Form1.TextBox2.Text.Trim)
                End Using

                Return ""
            Else
                fileName = Form1.OpenFileDialog1.FileName

                Return fileName
            End If
        End If

        Return Nothing
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' So ermitteln Sie überflüssige Aufrufe
    ' Dieser Code fügt eine Dispose-Methode hinzu, die von Visual Basic korrekt implementiert wurde.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region ") Code von Visual Basic hinzugefügt."
    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Drücken Sie: Bereinigen Sie diesen Code nicht in der Dispose(ByVal disposing As Boolean)-überlasteten Methode.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
