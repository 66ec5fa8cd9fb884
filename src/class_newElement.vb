''' <summary>
''' On construction, drops the last character of Form1.aktion, appends "UP" and late-binds to the
''' matching creation method, then clears the action and active object. Each creation method builds
''' one WinForms control at Form1.posMouse with fixed defaults and records those values in a
''' SortedList of style entries. It then adds the control and a companion coordinate label to Panel2
''' of SplitContainer1. Both are registered under one id in Form1's ObjZO, LabelZO, newElement and
''' ElementStyle. Mouse and key events on created controls are routed back to Form1's handlers and
''' its context menu.
''' </summary>
Public Class class_newElement : Implements IDisposable

    Dim mf As Form1

    Public Sub New(ByVal mfi As Form1)
        mf = mfi

        ' Example: an action of "label" plus one trailing character becomes "label", so the call
        ' below targets labelUP. An empty action makes Substring throw here, before the Try, so
        ' that exception leaves the constructor.
        Dim tmp As String = Form1.aktion.Substring(0, Form1.aktion.Length - 1)
        ' CallByName resolves the name at run time and ignores case, so "button" & "UP" reaches
        ' buttonUP and "RichTextBox" & "UP" reaches RichTextBoxUP. If no method matches, the
        ' exception jumps to the Catch and skips the two resets below.
        Try
            ' BUTTON_UP
            Call CallByName(Me, tmp & "UP", vbMethod)
            ' These resets run only after a successful creation, so each pending action produces
            ' at most one element.
            Form1.aktion = ""
            Form1.aktObj = Nothing
        Catch ex As Exception
            ' The error is only shown, not rethrown, so the caller still receives a constructed
            ' object.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The parameter is untyped, so location and Height are resolved late-bound on whatever control
    ''' is passed in.
    ''' </summary>
    Public Function erzeugeKoorLabel(ByVal objI)

        Dim labelXY As New System.Windows.Forms.Label
        ' Places the label directly under the element. Example: an element at (40, 100) with
        ' Height 23 gives a label at (40, 123).
        labelXY.Location = New System.Drawing.Point(objI.location.X, objI.location.Y + objI.Height)
        ' Point.ToString gives text such as "{X=40,Y=100}". It reflects the location at creation
        ' time only.
        labelXY.Text = objI.location.ToString
        Return labelXY
    End Function

    ''' <summary>
    ''' Each property is first set on the control and then read back into sl, so sl holds what the
    ''' control actually accepted. Every key is added exactly once, because SortedList.Add rejects a
    ''' key that is already present.
    ''' </summary>
    Public Sub buttonUP()
        ' Ein Button auf Form1 der Windows Form Anwendung mit Dim erzeugen

        Dim dnB As String
        Dim sl As New SortedList
        ' The counter is shared by all element types and increments after use. Example: counter 5
        ' yields "Button_5" and leaves 6, so the next element of any type gets number 6.
        Dim strID As String = "Button_" & Form1.elemCounter
        Form1.elemCounter += 1

        Dim newButton As New System.Windows.Forms.Button
        ' X and Y in sl are copied from this point now, so later moves of the control do not
        ' change these entries.
        newButton.Location = Form1.posMouse
        sl.Add("id", strID)
        ' JSB holds the event attribute name and JST the handler text, stored as plain strings.
        ' The combo box uses "onchange" instead.
        sl.Add("JSB", "onclick")
        sl.Add("JST", "aktion(this);")
        sl.Add("X", newButton.Location.X)
        sl.Add("Y", newButton.Location.Y)

        newButton.Width = 75
        sl.Add("Width", newButton.Width)
        newButton.Height = 23
        sl.Add("Height", newButton.Height)

        newButton.BackColor = System.Drawing.Color.Red
        ' ToArgb stores the color as a signed integer. Red becomes -65536 and Black becomes
        ' -16777216.
        sl.Add("BackColor", newButton.BackColor.ToArgb)

        newButton.ForeColor = System.Drawing.Color.Black
        sl.Add("ForeColor", newButton.ForeColor.ToArgb)

        dnB = "Verdana"
        Dim gr As Integer = 12
        ' The font size is in points. The name and the integer size are stored as separate keys
        ' rather than as the Font object.
        newButton.Font = New Font(dnB, gr)
        sl.Add("FontName", dnB)
        sl.Add("FontSize", gr)

        newButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' The TextAlign key holds different types per element: a ContentAlignment here, a
        ' HorizontalAlignment for the text box, and the strings "Mittig" and "Block" for the combo
        ' box and rich text box. Readers of ElementStyle must handle all of them.
        sl.Add("TextAlign", newButton.TextAlign)

        newButton.Text = "Button"
        sl.Add("Text", newButton.Text)

        ' The control, its coordinate label and the four collection entries all share this id.
        newButton.Name = strID


        ' Right-button MouseDown opens the context menu, left clicks go to Form1.click_Event, and
        ' every key press goes to Form1.key_Event.
        AddHandler newButton.MouseDown, AddressOf ContextMenue
        AddHandler newButton.MouseClick, AddressOf myClickNewElement
        AddHandler newButton.KeyDown, AddressOf myKeyDownNewElement

        ' Den Button dem Panel hinzufügen
        Form1.SplitContainer1.Panel2.Controls.Add(newButton)
        ' The element is brought to the front first and its label afterwards, so the label sits
        ' above the element in the panel's z-order.
        newButton.BringToFront()

        ' Für jedes neue Element wird auch ein Label erzeugt, das die Koordinaten anzeigt 
        Dim newLabel As Label
        ' The label is created after Width and Height are set, because its Y position is derived
        ' from Height.
        newLabel = erzeugeKoorLabel(newButton)
        newLabel.Name = strID
        Form1.SplitContainer1.Panel2.Controls.Add(newLabel)
        newLabel.BringToFront()

        ' All four collections use the same key, which keeps lookups for the control, its label
        ' and its styles aligned.
        Form1.ObjZO.Add(strID, newButton)
        Form1.LabelZO.Add(strID, newLabel)
        ' Only the checkbox state at creation time is applied here.
        If Form1.CheckBox3.Checked = False Then
            newLabel.Visible = False
        End If
        Form1.newElement.Add(strID, newButton)
        Form1.ElementStyle.Add(strID, sl)

    End Sub

    ''' <summary>
    ''' Follows the same steps as buttonUP, but for a Label whose text is its own id, such as
    ''' "Label_7".
    ''' </summary>
    Public Sub labelUP()
        Dim dnB As String
        Dim sl As New SortedList
        Dim strID As String = "Label_" & Form1.elemCounter
        Form1.elemCounter += 1


        Dim newControl As New System.Windows.Forms.Label
        sl.Add("id", strID)
        newControl.Location = Form1.posMouse
        sl.Add("JSB", "onclick")
        sl.Add("JST", "aktion(this);")
        sl.Add("X", newControl.Location.X)
        sl.Add("Y", newControl.Location.Y)

        newControl.Width = 75
        sl.Add("Width", newControl.Width)
        newControl.Height = 23
        sl.Add("Height", newControl.Height)

        newControl.BackColor = System.Drawing.Color.Red
        sl.Add("BackColor", newControl.BackColor.ToArgb)

        newControl.ForeColor = System.Drawing.Color.Black
        sl.Add("ForeColor", newControl.ForeColor.ToArgb)

        dnB = "Verdana"
        Dim gr As Integer = 12
        newControl.Font = New Font(dnB, gr)
        sl.Add("FontName", dnB)
        sl.Add("FontSize", gr)

        newControl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        sl.Add("TextAlign", newControl.TextAlign)

        newControl.Text = strID
        sl.Add("Text", newControl.Text)

        newControl.Name = strID


        AddHandler newControl.MouseDown, AddressOf ContextMenue
        AddHandler newControl.MouseClick, AddressOf myClickNewElement
        AddHandler newControl.KeyDown, AddressOf myKeyDownNewElement

        ' Den Button dem Panel hinzufügen
        Form1.SplitContainer1.Panel2.Controls.Add(newControl)
        newControl.BringToFront()

        ' Für jedes neue Element wird auch ein Label erzeugt, das die Koordinaten anzeigt 
        Dim newLabel As Label
        newLabel = erzeugeKoorLabel(newControl)
        newLabel.Name = strID
        Form1.SplitContainer1.Panel2.Controls.Add(newLabel)
        newLabel.BringToFront()

        Form1.ObjZO.Add(strID, newControl)
        Form1.LabelZO.Add(strID, newLabel)
        If Form1.CheckBox3.Checked = False Then
            newLabel.Visible = False
        End If
        Form1.newElement.Add(strID, newControl)
        Form1.ElementStyle.Add(strID, sl)

    End Sub

    ''' <summary>
    ''' Follows the same steps as buttonUP for a TextBox, with horizontal rather than content
    ''' alignment.
    ''' </summary>
    Public Sub textboxUP()
        ' Ein Button auf Form1 der Windows Form Anwendung mit Dim erzeugen

        Dim dnB As String
        Dim sl As New SortedList
        Dim strID As String = "TextBox_" & Form1.elemCounter
        Form1.elemCounter += 1

        Dim newControl As New System.Windows.Forms.TextBox
        sl.Add("id", strID)
        newControl.Location = Form1.posMouse
        sl.Add("JSB", "onclick")
        sl.Add("JST", "aktion(this);")
        sl.Add("X", newControl.Location.X)
        sl.Add("Y", newControl.Location.Y)

        newControl.Width = 75
        sl.Add("Width", newControl.Width)
        ' A single-line TextBox derives its height from its font, so the value read back into sl
        ' can differ from 23.
        newControl.Height = 23
        sl.Add("Height", newControl.Height)

        newControl.BackColor = System.Drawing.Color.Red
        sl.Add("BackColor", newControl.BackColor.ToArgb)

        newControl.ForeColor = System.Drawing.Color.Black
        sl.Add("ForeColor", newControl.ForeColor.ToArgb)

        dnB = "Verdana"
        Dim gr As Integer = 12
        newControl.Font = New Font(dnB, gr)
        sl.Add("FontName", dnB)
        sl.Add("FontSize", gr)

        newControl.TextAlign = HorizontalAlignment.Center
        sl.Add("TextAlign", newControl.TextAlign)

        newControl.Text = strID
        sl.Add("Text", newControl.Text)

        newControl.Name = strID
        ' Keeps typing from changing Text, which is already recorded in sl. KeyDown still reaches
        ' myKeyDownNewElement.
        newControl.ReadOnly = True


        AddHandler newControl.MouseDown, AddressOf ContextMenue
        AddHandler newControl.MouseClick, AddressOf myClickNewElement
        AddHandler newControl.KeyDown, AddressOf myKeyDownNewElement

        ' Den Button dem Panel hinzufügen
        Form1.SplitContainer1.Panel2.Controls.Add(newControl)
        newControl.BringToFront()

        ' Für jedes neue Element wird auch ein Label erzeugt, das die Koordinaten anzeigt 
        Dim newLabel As Label
        newLabel = erzeugeKoorLabel(newControl)
        newLabel.Name = strID
        Form1.SplitContainer1.Panel2.Controls.Add(newLabel)
        newLabel.BringToFront()

        Form1.ObjZO.Add(strID, newControl)
        Form1.LabelZO.Add(strID, newLabel)
        If Form1.CheckBox3.Checked = False Then
            newLabel.Visible = False
        End If
        Form1.newElement.Add(strID, newControl)
        Form1.ElementStyle.Add(strID, sl)

    End Sub

    ''' <summary>
    ''' Same steps, but a combo box records "onchange" as its event, and TextAlign is written to sl
    ''' only, without setting any property on the control.
    ''' </summary>
    Public Sub comboboxUP()
        ' Ein Button auf Form1 der Windows Form Anwendung mit Dim erzeugen
        Dim dnB As String
        Dim sl As New SortedList
        Dim strID As String = "ComboBox_" & Form1.elemCounter
        Form1.elemCounter += 1

        Dim newControl As New System.Windows.Forms.ComboBox
        sl.Add("id", strID)
        newControl.Location = Form1.posMouse
        sl.Add("JSB", "onchange")
        sl.Add("JST", "aktion(this);")
        sl.Add("X", newControl.Location.X)
        sl.Add("Y", newControl.Location.Y)

        newControl.Width = 75
        sl.Add("Width", newControl.Width)
        newControl.Height = 23
        sl.Add("Height", newControl.Height)

        newControl.BackColor = System.Drawing.Color.Red
        sl.Add("BackColor", newControl.BackColor.ToArgb)

        newControl.ForeColor = System.Drawing.Color.Black
        sl.Add("ForeColor", newControl.ForeColor.ToArgb)

        dnB = "Verdana"
        Dim gr As Integer = 12
        newControl.Font = New Font(dnB, gr)
        sl.Add("FontName", dnB)
        sl.Add("FontSize", gr)

        newControl.Text = strID
        sl.Add("Text", newControl.Text)

        sl.Add("TextAlign", "Mittig")

        newControl.Name = strID


        AddHandler newControl.MouseDown, AddressOf ContextMenue
        AddHandler newControl.MouseClick, AddressOf myClickNewElement
        AddHandler newControl.KeyDown, AddressOf myKeyDownNewElement

        ' Den Button dem Panel hinzufügen
        Form1.SplitContainer1.Panel2.Controls.Add(newControl)
        newControl.BringToFront()

        ' Für jedes neue Element wird auch ein Label erzeugt, das die Koordinaten anzeigt 
        Dim newLabel As Label
        newLabel = erzeugeKoorLabel(newControl)
        newLabel.Name = strID
        Form1.SplitContainer1.Panel2.Controls.Add(newLabel)
        newLabel.BringToFront()

        Form1.ObjZO.Add(strID, newControl)
        Form1.LabelZO.Add(strID, newLabel)
        If Form1.CheckBox3.Checked = False Then
            newLabel.Visible = False
        End If
        Form1.newElement.Add(strID, newControl)
        Form1.ElementStyle.Add(strID, sl)

    End Sub

    ''' <summary>
    ''' A picture box is 25 by 25 and records only id, event, position, size and Image in sl. It has
    ''' no color, font or text keys.
    ''' </summary>
    Public Sub pictureboxUP()
        ' Ein Button auf Form1 der Windows Form Anwendung mit Dim erzeugen

        Dim sl As New SortedList
        Dim strID As String = "PictureBox_" & Form1.elemCounter
        Form1.elemCounter += 1

        Dim newControl As New System.Windows.Forms.PictureBox
        sl.Add("id", strID)
        newControl.Location = Form1.posMouse
        sl.Add("JSB", "onclick")
        sl.Add("JST", "aktion(this);")
        sl.Add("X", newControl.Location.X)
        sl.Add("Y", newControl.Location.Y)

        newControl.Width = 25
        sl.Add("Width", newControl.Width)
        newControl.Height = 25
        sl.Add("Height", newControl.Height)

        ' The red background is shown on the control but is not stored in sl.
        newControl.BackColor = System.Drawing.Color.Red

        newControl.Image = My.Resources.ixriro
        newControl.Name = strID
        ' The control displays the bundled resource image, while sl records an empty string for
        ' Image.
        sl.Add("Image", "")

        AddHandler newControl.MouseDown, AddressOf ContextMenue
        AddHandler newControl.MouseClick, AddressOf myClickNewElement
        AddHandler newControl.KeyDown, AddressOf myKeyDownNewElement

        ' Den Button dem Panel hinzufügen
        Form1.SplitContainer1.Panel2.Controls.Add(newControl)
        newControl.BringToFront()

        ' Für jedes neue Element wird auch ein Label erzeugt, das die Koordinaten anzeigt 
        Dim newLabel As Label
        newLabel = erzeugeKoorLabel(newControl)
        newLabel.Name = strID
        Form1.SplitContainer1.Panel2.Controls.Add(newLabel)
        newLabel.BringToFront()

        Form1.ObjZO.Add(strID, newControl)
        Form1.LabelZO.Add(strID, newLabel)
        If Form1.CheckBox3.Checked = False Then
            newLabel.Visible = False
        End If
        Form1.newElement.Add(strID, newControl)
        Form1.ElementStyle.Add(strID, sl)

    End Sub

    Public Sub radiobuttonUP()
        ' Ein Button auf Form1 der Windows Form Anwendung mit Dim erzeugen
        Dim dnB As String
        Dim sl As New SortedList
        Dim strID As String = "RadioButton_" & Form1.elemCounter
        Form1.elemCounter += 1

        Dim newControl As New System.Windows.Forms.RadioButton
        sl.Add("id", strID)
        newControl.Location = Form1.posMouse
        sl.Add("JSB", "onclick")
        sl.Add("JST", "aktion(this);")
        sl.Add("X", newControl.Location.X)
        sl.Add("Y", newControl.Location.Y)

        newControl.BackColor = System.Drawing.Color.Red
        newControl.Text = strID
        sl.Add("Text", newControl.Text)

        ' The width grows with the caption length. Example: "RadioButton_3" has 13 characters,
        ' giving 13 + 13 * 6 = 91.
        newControl.Width = 13 + (newControl.Text.Length * 6)
        sl.Add("Width", newControl.Width)
        newControl.Height = 20
        sl.Add("Height", newControl.Height)

        ' "Gruppe" is stored with the fixed value "Gruppe". Check boxes receive the same entry.
        sl.Add("Gruppe", "Gruppe")

        newControl.BackColor = System.Drawing.Color.Red
        sl.Add("BackColor", newControl.BackColor.ToArgb)

        newControl.ForeColor = System.Drawing.Color.Black
        sl.Add("ForeColor", newControl.ForeColor.ToArgb)

        dnB = "Verdana"
        Dim gr As Integer = 12
        newControl.Font = New Font(dnB, gr)
        sl.Add("FontName", dnB)
        sl.Add("FontSize", gr)

        ' Checked is stored as a Boolean, not a string.
        newControl.Checked = True
        sl.Add("Checked", newControl.Checked)

        newControl.Name = strID


        AddHandler newControl.MouseDown, AddressOf ContextMenue
        AddHandler newControl.MouseClick, AddressOf myClickNewElement
        AddHandler newControl.KeyDown, AddressOf myKeyDownNewElement

        ' Den Button dem Panel hinzufügen
        Form1.SplitContainer1.Panel2.Controls.Add(newControl)
        newControl.BringToFront()

        ' Für jedes neue Element wird auch ein Label erzeugt, das die Koordinaten anzeigt 
        Dim newLabel As Label
        newLabel = erzeugeKoorLabel(newControl)
        newLabel.Name = strID
        Form1.SplitContainer1.Panel2.Controls.Add(newLabel)
        newLabel.BringToFront()

        Form1.ObjZO.Add(strID, newControl)
        Form1.LabelZO.Add(strID, newLabel)
        If Form1.CheckBox3.Checked = False Then
            newLabel.Visible = False
        End If
        Form1.newElement.Add(strID, newControl)
        Form1.ElementStyle.Add(strID, sl)

    End Sub

    Public Sub checkboxUP()
        ' Ein Button auf Form1 der Windows Form Anwendung mit Dim erzeugen
        Dim dnB As String
        Dim sl As New SortedList
        Dim strID As String = "CheckBox_" & Form1.elemCounter
        Form1.elemCounter += 1

        Dim newControl As New System.Windows.Forms.CheckBox
        newControl.Location = Form1.posMouse
        sl.Add("JSB", "onclick")
        sl.Add("JST", "aktion(this);")
        sl.Add("id", strID)
        sl.Add("X", newControl.Location.X)
        sl.Add("Y", newControl.Location.Y)

        newControl.BackColor = System.Drawing.Color.Red
        newControl.Text = strID
        sl.Add("Text", newControl.Text)

        ' Example: "CheckBox_4" has 10 characters, giving 15 + 10 * 6 = 75.
        newControl.Width = 15 + (newControl.Text.Length * 6)
        sl.Add("Width", newControl.Width)
        newControl.Height = 20
        sl.Add("Height", newControl.Height)

        newControl.Checked = True
        sl.Add("Checked", newControl.Checked)

        dnB = "Verdana"
        Dim gr As Integer = 12
        newControl.Font = New Font(dnB, gr)
        sl.Add("FontName", dnB)
        sl.Add("FontSize", gr)

        sl.Add("Gruppe", "Gruppe")

        newControl.BackColor = System.Drawing.Color.Red
        sl.Add("BackColor", newControl.BackColor.ToArgb)

        newControl.ForeColor = System.Drawing.Color.Black
        sl.Add("ForeColor", newControl.ForeColor.ToArgb)

        newControl.Name = strID


        AddHandler newControl.MouseDown, AddressOf ContextMenue
        AddHandler newControl.MouseClick, AddressOf myClickNewElement
        AddHandler newControl.KeyDown, AddressOf myKeyDownNewElement

        ' Den Button dem Panel hinzufügen
        Form1.SplitContainer1.Panel2.Controls.Add(newControl)
        newControl.BringToFront()

        ' Für jedes neue Element wird auch ein Label erzeugt, das die Koordinaten anzeigt 
        Dim newLabel As Label
        newLabel = erzeugeKoorLabel(newControl)
        newLabel.Name = strID
        Form1.SplitContainer1.Panel2.Controls.Add(newLabel)
        newLabel.BringToFront()

        Form1.ObjZO.Add(strID, newControl)
        Form1.LabelZO.Add(strID, newLabel)
        If Form1.CheckBox3.Checked = False Then
            newLabel.Visible = False
        End If
        Form1.newElement.Add(strID, newControl)
        Form1.ElementStyle.Add(strID, sl)

    End Sub

    ''' <summary>
    ''' Creates a 75 by 75 rich text box with no scroll bars, read-only, and records its alignment
    ''' as the string "Block".
    ''' </summary>
    Public Sub RichTextBoxUP()
        ' Ein Button auf Form1 der Windows Form Anwendung mit Dim erzeugen

        Dim dnB As String
        Dim sl As New SortedList
        Dim strID As String = "RichTextBox_" & Form1.elemCounter
        Form1.elemCounter += 1

        Dim newControl As New System.Windows.Forms.RichTextBox
        sl.Add("id", strID)
        newControl.Location = Form1.posMouse
        sl.Add("JSB", "onclick")
        sl.Add("JST", "aktion(this);")
        sl.Add("X", newControl.Location.X)
        sl.Add("Y", newControl.Location.Y)

        newControl.Width = 75
        sl.Add("Width", newControl.Width)
        newControl.Height = 75
        sl.Add("Height", newControl.Height)

        newControl.ScrollBars = RichTextBoxScrollBars.None

        newControl.BackColor = System.Drawing.Color.Red
        sl.Add("BackColor", newControl.BackColor.ToArgb)

        newControl.ForeColor = System.Drawing.Color.Black
        sl.Add("ForeColor", newControl.ForeColor.ToArgb)

        dnB = "Verdana"
        Dim gr As Integer = 12
        newControl.Font = New Font(dnB, gr)
        sl.Add("FontName", dnB)
        sl.Add("FontSize", gr)

        newControl.Text = strID
        sl.Add("Text", newControl.Text)

        Dim alignment As String = "Block"
        sl.Add("TextAlign", alignment)

        newControl.Name = strID
        ' Read-only stops typing from changing Text after it has been recorded in sl, while
        ' KeyDown still reaches myKeyDownNewElement.
        newControl.ReadOnly = True


        AddHandler newControl.MouseMove, AddressOf MouseMove
        AddHandler newControl.MouseDown, AddressOf ContextMenue
        AddHandler newControl.MouseClick, AddressOf myClickNewElement
        AddHandler newControl.KeyDown, AddressOf myKeyDownNewElement

        ' Den Button dem Panel hinzufügen
        Form1.SplitContainer1.Panel2.Controls.Add(newControl)
        newControl.BringToFront()

        ' Für jedes neue Element wird auch ein Label erzeugt, das die Koordinaten anzeigt 
        Dim newLabel As Label
        newLabel = erzeugeKoorLabel(newControl)
        newLabel.Name = strID
        Form1.SplitContainer1.Panel2.Controls.Add(newLabel)
        newLabel.BringToFront()

        Form1.ObjZO.Add(strID, newControl)
        Form1.LabelZO.Add(strID, newLabel)
        If Form1.CheckBox3.Checked = False Then
            newLabel.Visible = False
        End If
        Form1.newElement.Add(strID, newControl)
        Form1.ElementStyle.Add(strID, sl)

    End Sub

    Public Sub MouseMove(ByVal system As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    ''' <summary>
    ''' Only left clicks are forwarded, with the created control as sender. Right buttons are
    ''' handled by ContextMenue on MouseDown instead.
    ''' </summary>
    Public Sub myClickNewElement(ByVal system As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then Form1.click_Event(system, e)

    End Sub

    Private Sub erkenneElement()


    End Sub

    ''' <summary>
    ''' Every key is forwarded unfiltered, along with the control that had focus.
    ''' </summary>
    Public Sub myKeyDownNewElement(ByVal system As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Form1.key_Event(system, e)

    End Sub

    ''' <summary>
    ''' Shows Form1's shared context menu for the element under a right-button press.
    ''' </summary>
    Private Sub ContextMenue(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            ' Stores the sender and arguments on Form1 so that the menu's item handlers can tell
            ' which element was clicked.
            Form1.aktives_menue_sender = sender
            Form1.aktives_menue_e = e

            Dim myPoint As System.Drawing.Point
            ' Uses Cursor.Position because Show(Point) expects screen coordinates, while
            ' e.Location is relative to the clicked control.
            myPoint.X = Cursor.Position.X
            myPoint.Y = Cursor.Position.Y
            Form1.ContextMenuStrip1.Show(myPoint)
        End If

    End Sub


#Region "IDisposable Support"
    ''' <summary>
    ''' Marks whether Dispose has already run.
    ''' </summary>
    Private disposedValue As Boolean ' So ermitteln Sie überflüssige Aufrufe
    ' Dieser Code fügt eine Dispose-Methode hinzu, die von Visual Basic korrekt implementiert wurde.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The class holds nothing to release, so a Dispose call only sets the flag.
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
        ' Tells the garbage collector not to run finalization for this object.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
