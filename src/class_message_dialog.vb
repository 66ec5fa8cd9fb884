''' <summary>
''' Wraps MessageBox for yes/no questions, information notes and warnings, all with an empty
''' caption. It also keeps one integer property that throws ObjectDisposedException once Dispose has
''' run.
''' </summary>
Public Class class_message_dialog
    Implements IDisposable
    Private ThisPropertyValue As Integer
    Private disposed As Boolean = False

    ''' <summary>
    ''' An empty prompt returns 0 without showing a dialog. Otherwise the DialogResult is returned
    ''' as its integer value, 6 for Yes and 7 for No.
    ''' </summary>
    Public Function frage_ja_nein(ByVal anfrage As String) As Integer
        If anfrage = "" Then
            Return 0
        Else
            Dim result As DialogResult = MessageBox.Show(anfrage, _
                                                         "", _
                                                         MessageBoxButtons.YesNo, _
                                                         MessageBoxIcon.Question)
            Return result
        End If

    End Function
    ''' <summary>
    ''' Returns the DialogResult of a box with a single OK button.
    ''' </summary>
    Public Function info(ByVal text)

        Dim result As DialogResult = MessageBox.Show(text, _
                                                     "", _
                                                     MessageBoxButtons.OK, _
                                                     MessageBoxIcon.Information)
        Return result

    End Function
    ''' <summary>
    ''' Shows a warning with an OK button, and the result is discarded.
    ''' </summary>
    Public Sub achtung(ByVal info)

        Dim result As DialogResult = MessageBox.Show(info, _
                                                     "", _
                                                     MessageBoxButtons.OK, _
                                                     MessageBoxIcon.Exclamation)

    End Sub
    ''' <summary>
    ''' Both get and set call CheckIfDisposed first, so the value cannot be read or written after
    ''' Dispose.
    ''' </summary>
    Property ThisProperty() As Integer
        Get
            CheckIfDisposed()
            Return ThisPropertyValue
        End Get
        Set(ByVal Value As Integer)
            CheckIfDisposed()
            ThisPropertyValue = Value
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Damit erkennt der Garbage Collector, dass es ein Objekt weniger zu verwalten gibt.
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub CheckIfDisposed()
        If Me.disposed Then
            Throw New ObjectDisposedException(Me.GetType().ToString, _
            "This object has been disposed.")
        End If
    End Sub

    ''' <summary>
    ''' Later calls change nothing, and the flag stays set.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' Freigabe, die explizit aufgerufen wird.
            End If
            MyBase.Finalize()
        End If
        Me.disposed = True
    End Sub

End Class
