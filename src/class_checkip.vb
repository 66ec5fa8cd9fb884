Imports System.Net

Public Class class_checkip
    Implements IDisposable
    Public myWebClient As New Net.WebClient
    Dim meineip As String
    Public tageBisher As String

    ''' <summary>
    ''' Reads the machine's MAC address and sends it to a remote script as a query parameter. The
    ''' reply has the form "ip|days". A negative day count stops the form's timers and ends the
    ''' program.
    ''' </summary>
    Public Sub checkip()
        Dim mac As String
        Dim ret As String = ""
        Try
            ' The Using block releases the address helper as soon as the MAC string has been read.
            Using addres As New class_physical_addres()
                mac = addres.getAddress()
            End Using
            Dim era = myWebClient.DownloadData("http://www.cms-vendor.example/SimpleCMS/php/incom_user.php?mac=" & mac)
            ' Turns each byte into one character with Chr, so the reply is read byte for byte
            ' rather than through a text encoding.
            For i = 0 To era.length - 1
                ret &= Chr(era(i))
            Next

            ' The reply must contain at least two pipe-separated fields. With fewer, an exception
            ' is raised and caught by the empty Catch, and the method returns without changing the
            ' label.
            Dim b = ret.Split("|")
            meineip = b(0)
            tageBisher = b(1)
            Form1.Label9.Text = tageBisher

            ' The string is converted to a number for the comparison. For example, "-2" is below
            ' 0, and the message then shows 33 - (-2) = 35 days. Text that is not numeric throws
            ' and is caught silently.
            If tageBisher < 0 Then
                'TIMER UNABHAENGIG VON ANZEIGE DES WEBBROWSERS
                Form1.timer_ip.Enabled = False
                ' Both timers are stopped before End, because End terminates the process
                ' immediately after the message box closes.
                Form1.timer_focus.Enabled = False
                'ist keine Userlizenz vorhanden, wird die Laufzeit beim Start festgestellt
                MsgBox("Sie haben das Programm jetzt " & (33 - tageBisher).ToString & " Tage getestet." & vbNewLine & "33 Tage ist der Testzeitraum. Bitte senden Sie " & vbNewLine & "an remind@cms-vendor.example eine Email, dann können " & vbNewLine & "wir Sie als Nutzer eingetragen werden.")
                End
            End If
            ' Reached only when the check passes. After this line, myWebClient is Nothing for the
            ' rest of the instance's life.
            myWebClient.Dispose()
            myWebClient = Nothing
        Catch ex As Exception
        End Try

    End Sub

    Private disposed As Boolean = False

    ''' <summary>
    ''' Backing value for ThisProperty; both accessors call CheckIfDisposed first.
    ''' </summary>
    Private ThisPropertyValue As Integer
    Public Property ThisProperty() As Integer
        Get
            CheckIfDisposed()
            Return ThisPropertyValue
        End Get
        Set(ByVal Value As Integer)
            CheckIfDisposed()
            ThisPropertyValue = Value
        End Set
    End Property

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do the necessary cleanup to dispose of the object.
        Dispose(True)
        ' Tell the garbage collector not to finalize the object.
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Throws ObjectDisposedException once Dispose has run, which makes ThisProperty unusable after
    ''' disposal.
    ''' </summary>
    Public Sub CheckIfDisposed()
        If disposed Then Throw New ObjectDisposedException(Me.GetType.ToString(), "This object has been disposed.")
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' Release all unmanaged resources.
            End If
            ' Release all unmanaged resources of this object first.
            MyBase.Finalize()
        End If
        ' The flag is set even on a repeated call, so all later property access throws.
        disposed = True
    End Sub

End Class
