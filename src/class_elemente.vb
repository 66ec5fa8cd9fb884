Public Class class_elemente
    Implements IDisposable
    Dim mF As Form1
    Dim posElement As Point
    ''' <summary>
    ''' Fills the "Elemente" box: per kind an item "&lt;Kind&gt;1" on Panel1, stacked over GB, and its
    ''' hidden twin "&lt;Kind&gt;2" on the canvas. The item's name minus its last character picks the
    ''' builder in class_newElement.
    ''' </summary>
    Public Sub New(ByVal mfi As Form1)
        mF = mfi
        posElement = New Point(mF.GB.Location.X + 5, mF.GB.Location.Y + 20)
        For Each kind As String In New String() {"Button", "Label", "TextBox", "ComboBox", "PictureBox", "RadioButton", "CheckBox", "RichTextBox"}
            Dim item1 As New Button
            item1.Name = kind & "1"
            item1.Text = kind
            item1.Width = mF.GB.Width - 10
            item1.Location = posElement
            AddHandler item1.MouseDown, AddressOf myDownElement1
            mF.SplitContainer1.Panel1.Controls.Add(item1)
            item1.BringToFront()
            mF.ObjZO.Add(item1.Name, item1)
            mF.mLocation.Add(item1.Name, item1.Location)

            Dim item2 As New Button
            item2.Name = kind & "2"
            item2.Text = kind
            item2.Width = item1.Width
            item2.Visible = False
            AddHandler item2.MouseDown, AddressOf myDownElement2
            mF.SplitContainer1.Panel2.Controls.Add(item2)
            mF.ObjZO.Add(item2.Name, item2)

            posElement = New Point(posElement.X, posElement.Y + 30)
        Next
    End Sub
    Private Sub myDownElement1(ByVal system As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Form1.WebBrowser1.Visible = False Then
            Form1.timer_focus.Enabled = False
            Form1.aktion = system.Name
            Form1.aktObj = Form1.ObjZO(system.Name)
            Using newElement As class_newElement = New class_newElement(Form1)
            End Using
        End If
    End Sub
    Private Sub myDownElement2(ByVal system As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Form1.ListBox1.Items.Add("klick2 " & Form1.posMouse.ToString)
        Dim sourceName As String = system.Name.replace("2", "1")

        Form1.aktObj.BackColor = Form1.grundFarbe
        Form1.aktObj.location = Form1.mLocation(sourceName)
        Form1.aktObj.visible = False
        Form1.ObjZO(sourceName).BackColor = Form1.grundFarbe
        Form1.ObjZO(sourceName).Visible = True
        Form1.ObjZO(sourceName).Location = Form1.mLocation(sourceName)
        Using newElement As class_newElement = New class_newElement(mF)
        End Using

        Form1.aktion = ""
        Form1.aktObj = Nothing
    End Sub

    Private disposedValue As Boolean ' Pour détecter les appels redondants

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Cette procédure est ajoutée par Visual Basic pour permettre l'implémentation correcte de l'interface Dispose.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Ne pas modifier ce code. Ajoutez le code de nettoyage dans Dispose(ByVal bDisposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
