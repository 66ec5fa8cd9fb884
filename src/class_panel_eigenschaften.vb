' Builds an editing panel on Form1.pannelEingabe for one element's style properties, read from
' Form1.ElementStyle under the element's full name, and wires each generated control to handlers
' in this class. beschreibePan must run first: it clears the panel, creates a labelled control per
' property and records the editable controls in listeElemente under keys that the handlers later
' look up ("Text", "Links", "combo", "listbox", "id" and the property names). Text edits, checkbox
' toggles, alignment buttons and the font, colour and image dialogs push values onto Form1.aktObj
' as they happen. speicherWerte then rebuilds the style list from the live object and the
' controls, replaces the element's entry in Form1.ElementStyle, re-runs the active menu click and
' saves all data.
Option Explicit On
Public Class class_panel_eigenschaften
    Implements IDisposable

    ''' <summary>
    ''' Full element name, used as the key into Form1.ElementStyle, LabelZO, ObjZO and
    ''' InhaltComboBox; speicherWerte also searches it for "RichTextBox" and "ComboBox" to choose
    ''' how TextAlign and Text are saved.
    ''' </summary>
    Private nameElementVollst As String
    ''' <summary>
    ''' Maps property keys to the controls that edit them. SortedList.Add throws on a duplicate key,
    ''' so beschreibePan can fill this list only once per instance.
    ''' </summary>
    Private listeElemente As New System.Collections.SortedList
    ''' <summary>
    ''' Default text colour of a new button, used to un-highlight the alignment buttons; it is
    ''' assigned only in the RichTextBox alignment branch of beschreibePan.
    ''' </summary>
    Private grundFarbe As Color

    ''' <summary>
    ''' The parameter has no declared type, so it arrives as Object and is converted to String when
    ''' it is stored.
    ''' </summary>
    Sub New(ByVal nameElementI)
        Me.nameElementVollst = nameElementI
    End Sub

    ''' <summary>
    ''' Lays out the panel row by row from aktPos: the title sits at y=50, the save button 40 px
    ''' above it at y=10, and the first property row at y=90; each property then adds 20 px, and the
    ''' rich text box adds 180 more.
    ''' </summary>
    Sub beschreibePan()


        Dim label As System.Windows.Forms.Label
        Dim button As System.Windows.Forms.Button
        Dim checkbox As System.Windows.Forms.CheckBox
        Dim textBox As System.Windows.Forms.TextBox
        Dim combobox As System.Windows.Forms.ComboBox
        Dim listBox As System.Windows.Forms.ListBox
        Dim richtextbox As System.Windows.Forms.RichTextBox
        ' Running layout cursor; labels go at aktPos.X and input controls at offset +100, with
        ' side buttons at +330.
        Dim aktPos = New System.Drawing.Point(20, 50)

        ' Removes and disposes the controls of the previously shown element before the panel is
        ' rebuilt.
        Do While Form1.pannelEingabe.Controls.Count > 0
            ' Disposing a control removes it from its parent's collection, so index 0 is a
            ' different control on each pass and the count falls to zero.
            Form1.pannelEingabe.Controls(0).Dispose()
        Loop

        'Title
        label = New System.Windows.Forms.Label
        label.Width = 400
        label.Text = "Übersicht über die Eigenschaften von '" + Me.nameElementVollst + "'"
        label.Font = New Font("Verdana", 8, FontStyle.Bold)
        label.Location = aktPos
        Form1.pannelEingabe.Controls.Add(label)

        'Button Speichern
        button = New System.Windows.Forms.Button
        button.Text = "Werte übernehmen und Eingabe schliessen"
        ' Placed 40 px above the title, at y=10, so it stays at the top however many property rows
        ' follow.
        button.Location = New System.Drawing.Point(aktPos.X, aktPos.Y - 40)
        button.Width = 400
        AddHandler button.Click, AddressOf Me.speicherWerte
        Form1.pannelEingabe.Controls.Add(button)

        ' Moves the cursor below the title; the first property row is at y=90.
        aktPos = New System.Drawing.Point(aktPos.X, aktPos.Y + 40)

        'alle übernommenen Eigenschaften durchgehen
        For Each aktProperty As String In Form1.ElementStyle(Me.nameElementVollst).Keys
            ' X and Y are never edited here, because speicherWerte reads them from the object's
            ' location. JSB and JST get their own controls after the loop.
            If aktProperty = "X" Or aktProperty = "Y" Or aktProperty = "JSB" Or aktProperty = "JST" Then
                Continue For
            End If

            'label für die Eigenschaft in den Eingabe-Pannel
            label = New System.Windows.Forms.Label
            label.Height = 20
            ' Only the caption is translated; the key stays "TextAlign" for every lookup.
            If aktProperty = "TextAlign" Then
                label.Text = "Textausrichtung"
            Else
                label.Text = aktProperty
            End If

            label.Location = aktPos
            Form1.pannelEingabe.Controls.Add(label)


            'Berücksichtigung der Attrbute für Font
            If aktProperty = "FontName" Then
                'Bei Font nur anzeigen
                textBox = New System.Windows.Forms.TextBox
                textBox.Width = 200
                textBox.ReadOnly = True
                ' Read-only, because the name changes only through the font dialog opened by
                ' anzeigeFont, which writes the result back into this box.
                textBox.Text = Form1.ElementStyle(Me.nameElementVollst).Item(aktProperty).ToString
                textBox.Location = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)
                Me.listeElemente.Add(aktProperty, textBox)
                Form1.pannelEingabe.Controls.Add(textBox)
                'Button zum ändern des Texts
                button = New System.Windows.Forms.Button
                AddHandler button.Click, AddressOf Me.anzeigeFont
                button.Location = New System.Drawing.Point(aktPos.X + 330, aktPos.Y)
                button.Width = 120
                button.Text = "Text ändern"

                Form1.pannelEingabe.Controls.Add(button)

            ElseIf aktProperty = "Checked" Then
                'Bei Checked -> CheckBox verwenden

                checkbox = New System.Windows.Forms.CheckBox
                checkbox.Height = 20
                checkbox.Width = 20
                ' The handler is attached after Checked is set, so filling in the initial value
                ' does not push it to the object.
                checkbox.Checked = CBool(Form1.ElementStyle(Me.nameElementVollst).Item(aktProperty))
                checkbox.Location = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)
                Form1.pannelEingabe.Controls.Add(checkbox)
                Me.listeElemente.Add(aktProperty, checkbox)
                AddHandler checkbox.CheckedChanged, AddressOf Me.aendernChecked
            ElseIf Form1.aktion.IndexOf("ComboBox") > -1 And aktProperty = "Text" Then
                'Combo Box

                If Form1.InhaltComboBox.Contains(Me.nameElementVollst) = False Then
                    ' Creates an empty item list for a new combo box, so the loop below and the
                    ' "++" join in speicherWerte always find an entry.
                    Form1.InhaltComboBox.Add(Me.nameElementVollst, New SortedList)
                End If

                combobox = New System.Windows.Forms.ComboBox
                For Each inhalt As String In Form1.InhaltComboBox(Me.nameElementVollst).keys
                    combobox.Items.Add(inhalt)
                Next

                ' The editor combo takes the element's own stored Height and Width, so the add and
                ' delete buttons move with that width.
                combobox.Height = Form1.ElementStyle(Me.nameElementVollst).Item("Height")
                combobox.Width = Form1.ElementStyle(Me.nameElementVollst).Item("Width")
                combobox.Location = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)
                Form1.pannelEingabe.Controls.Add(combobox)
                ' Stored under "combo", not "Text", so speicherWerte saves a ComboBox's Text from
                ' InhaltComboBox rather than from a control.
                Me.listeElemente.Add("combo", combobox)

                'button für hinzufügen
                Dim buttonHinzufuegen As System.Windows.Forms.Button
                buttonHinzufuegen = New System.Windows.Forms.Button()
                buttonHinzufuegen.Height = 20
                buttonHinzufuegen.Width = 70
                ' The buttons chain off the combo's right edge: with a width of 150 the add button
                ' sits at x=120+150+5=275 and the delete button at 275+70+5=350.
                buttonHinzufuegen.Location = New System.Drawing.Point((combobox.Location.X) + combobox.Width + 5, aktPos.Y)
                buttonHinzufuegen.Text = "hinzufügen"
                Form1.pannelEingabe.Controls.Add(buttonHinzufuegen)
                AddHandler buttonHinzufuegen.Click, AddressOf Me.combo_hinzufuegen

                'button für löschen
                button = New System.Windows.Forms.Button()
                button.Height = 20
                button.Width = 70
                button.Location = New System.Drawing.Point((buttonHinzufuegen.Location.X) + buttonHinzufuegen.Width + 5, aktPos.Y)
                button.Text = "löschen"
                Form1.pannelEingabe.Controls.Add(button)
                AddHandler button.Click, AddressOf Me.combo_loeschen
            ElseIf Form1.aktion.IndexOf("RichTextBox") > -1 And aktProperty = "Text" Then
                'Bei RichTextBox

                richtextbox = New System.Windows.Forms.RichTextBox
                richtextbox.Width = 200
                richtextbox.Height = 200
                richtextbox.Location = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)
                ' Filling Text here happens before the TextChanged handlers are attached at the
                ' end of beschreibePan, so it does not write back to the object.
                richtextbox.Text = Form1.ElementStyle(Me.nameElementVollst).Item(aktProperty).ToString
                Me.listeElemente.Add(aktProperty, richtextbox)
                Form1.pannelEingabe.Controls.Add(richtextbox)

                button = New System.Windows.Forms.Button
                button.Text = "Aus dem Speicher" + vbCrLf + "übernehmen"
                button.Width = 120
                button.Height = 50
                button.Location = New System.Drawing.Point(aktPos.X + 330, aktPos.Y)
                Form1.pannelEingabe.Controls.Add(button)
                AddHandler button.Click, AddressOf Me.ausSpeicher

                button = New System.Windows.Forms.Button
                button.Text = "Aus einer Datei" + vbCrLf + "übernehmen"
                button.Width = 120
                button.Height = 50
                button.Location = New System.Drawing.Point(aktPos.X + 330, aktPos.Y + 50)
                Form1.pannelEingabe.Controls.Add(button)
                AddHandler button.Click, AddressOf Me.ausDatei
                ' Together with the 20 px added at the end of the loop, this reserves 200 px, the
                ' height of the rich text box.
                aktPos = New System.Drawing.Point(aktPos.X, aktPos.Y + 180)
            ElseIf Form1.aktion.IndexOf("RichTextBox") > -1 And aktProperty = "TextAlign" Then

                textBox = New System.Windows.Forms.TextBox
                ' For RichTextBox elements, TextAlign holds a word (Links, Mittig, Rechts or
                ' Block). This box is kept only in listeElemente and is not added to the panel;
                ' change_align writes the chosen word into it and speicherWerte saves it from
                ' there.
                textBox.Text = Form1.ElementStyle(Me.nameElementVollst).item("TextAlign")
                textBox.Location = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)
                textBox.Width = 50
                Me.listeElemente.Add(aktProperty, textBox)

                Dim buttonl, buttonm, buttonr, buttonb As Button
                buttonl = New System.Windows.Forms.Button
                ' Captures a fresh button's text colour before any highlighting, so change_align
                ' can restore it.
                Me.grundFarbe = buttonl.ForeColor
                buttonl.Text = "Links"
                ' The button whose caption matches the stored word is drawn red, to mark the
                ' current alignment.
                If textBox.Text = "Links" Then
                    buttonl.ForeColor = Color.Red
                End If

                buttonl.Width = 50
                buttonl.Location = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)
                Me.listeElemente.Add("Links", buttonl)
                Form1.pannelEingabe.Controls.Add(buttonl)

                buttonm = New System.Windows.Forms.Button
                buttonm.Text = "Mittig"
                If textBox.Text = "Mittig" Then
                    buttonm.ForeColor = Color.Red
                End If
                buttonm.Width = 50
                buttonm.Location = New System.Drawing.Point(aktPos.X + 150, aktPos.Y)
                Me.listeElemente.Add("Mittig", buttonm)
                Form1.pannelEingabe.Controls.Add(buttonm)

                buttonr = New System.Windows.Forms.Button
                buttonr.Text = "Rechts"
                If textBox.Text = "Rechts" Then
                    buttonr.ForeColor = Color.Red
                End If

                buttonr.Width = 50
                buttonr.Location = New System.Drawing.Point(aktPos.X + 200, aktPos.Y)
                Me.listeElemente.Add("Rechts", buttonr)
                Form1.pannelEingabe.Controls.Add(buttonr)

                buttonb = New System.Windows.Forms.Button
                buttonb.Text = "Block"
                If textBox.Text = "Block" Then buttonb.ForeColor = Color.Red
                buttonb.Width = 50
                buttonb.Location = New System.Drawing.Point(aktPos.X + 250, aktPos.Y)
                Me.listeElemente.Add("Block", buttonb)

                Form1.pannelEingabe.Controls.Add(buttonb)

                AddHandler buttonl.Click, AddressOf Me.change_align
                AddHandler buttonm.Click, AddressOf Me.change_align
                AddHandler buttonr.Click, AddressOf Me.change_align
                AddHandler buttonb.Click, AddressOf Me.change_align
            ElseIf (Form1.aktion.IndexOf("Label") > -1 Or Form1.aktion.IndexOf("Button") > -1 Or Form1.aktion.IndexOf("TextBox") > -1) And _
            Form1.aktion.IndexOf("RichTextBox") = -1 And aktProperty = "TextAlign" Then
                Dim Wert As Double
                ' The stored value is numeric and is compared against both enum families. For
                ' example, 0 (HorizontalAlignment.Left) or 16 (ContentAlignment.MiddleLeft) marks
                ' Links, and 2 (Center) or 32 (MiddleCenter) marks Mittig.
                Wert = CType(Form1.ElementStyle(Me.nameElementVollst).Item(aktProperty), Double)
                Dim buttonl, buttonm, buttonr As Button
                buttonl = New System.Windows.Forms.Button
                If Wert = HorizontalAlignment.Left Or Wert = ContentAlignment.MiddleLeft Then

                    buttonl.ForeColor = Color.Red
                End If
                buttonl.Text = "Links"
                ' Three 66 px buttons at offsets 100, 167 and 232 fill about the same width as the
                ' four 50 px RichTextBox buttons.
                buttonl.Width = 66
                buttonl.Location = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)
                Me.listeElemente.Add("Links", buttonl)
                Form1.pannelEingabe.Controls.Add(buttonl)

                buttonm = New System.Windows.Forms.Button
                If Wert = HorizontalAlignment.Center Or Wert = ContentAlignment.MiddleCenter Then

                    buttonm.ForeColor = Color.Red
                End If
                buttonm.Text = "Mittig"
                buttonm.Width = 66
                buttonm.Location = New System.Drawing.Point(aktPos.X + 167, aktPos.Y)
                Me.listeElemente.Add("Mittig", buttonm)
                Form1.pannelEingabe.Controls.Add(buttonm)


                buttonr = New System.Windows.Forms.Button
                If Wert = HorizontalAlignment.Right Or Wert = ContentAlignment.MiddleRight Then

                    buttonr.ForeColor = Color.Red
                End If


                buttonr.Text = "Rechts"
                buttonr.Width = 66
                buttonr.Location = New System.Drawing.Point(aktPos.X + 232, aktPos.Y)
                Me.listeElemente.Add("Rechts", buttonr)
                Form1.pannelEingabe.Controls.Add(buttonr)


                AddHandler buttonl.Click, AddressOf Me.change_align
                AddHandler buttonm.Click, AddressOf Me.change_align
                AddHandler buttonr.Click, AddressOf Me.change_align
            ElseIf Not aktProperty = "JSB" And Not aktProperty = "JST" Then

                'restliche Eigenschaften -> TextBox
                Try
                    textBox = New System.Windows.Forms.TextBox
                    ' The control's Name is set to the property key, because TextBoxes_TextChanged
                    ' uses it as the property name it sets on Form1.aktObj.
                    textBox.Name = aktProperty
                    textBox.Width = 200
                    textBox.Location = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)
                    If aktProperty = "FontSize" Then
                        ' FontSize is shown but disabled, because it changes only through the font
                        ' dialog.
                        textBox.Enabled = False
                    End If
                    textBox.Text = Form1.ElementStyle(Me.nameElementVollst).Item(aktProperty).ToString
                    Me.listeElemente.Add(aktProperty, textBox)
                    Form1.pannelEingabe.Controls.Add(textBox)

                    If aktProperty = "id" Then
                        ' The id is checked for uniqueness when the box loses focus, not on every
                        ' keystroke.
                        AddHandler textBox.LostFocus, AddressOf Me.change_id
                    End If


                Catch ex As Exception
                    ' A failure on one property is reported and the loop goes on with the next
                    ' row.
                    MsgBox(ex.Message)
                End Try
            End If


            If aktProperty = "Image" Then

                button = New System.Windows.Forms.Button
                ' Uses the text box just created by the general branch for this same Image row;
                ' the path is changed only through the load button.
                textBox.Enabled = False

                AddHandler button.Click, AddressOf Me.zeigeDialogLoadImage
                button.Location = New System.Drawing.Point(aktPos.X + 330, aktPos.Y)
                button.Width = 120
                button.Text = aktProperty
                Form1.pannelEingabe.Controls.Add(button)

                button = New System.Windows.Forms.Button

                ' The second button sits 20 px lower, at the row where the next property label
                ' will start.
                AddHandler button.Click, AddressOf Me.aendereGroesseBild
                button.Location = New System.Drawing.Point(aktPos.X + 330, aktPos.Y + 20)
                button.Width = 120
                button.Text = "Bild autom. anpassen"
                Form1.pannelEingabe.Controls.Add(button)
            End If

            If aktProperty = "BackColor" Or aktProperty = "ForeColor" Then
                textBox.Enabled = False
                ' The colour is stored as an ARGB integer; it is shown as the box's background and
                ' the text is cleared, so the box works as a colour swatch.
                textBox.BackColor = System.Drawing.Color.FromArgb(CType(Form1.ElementStyle(Me.nameElementVollst).Item(aktProperty), Integer))
                Form1.LabelZO(nameElementVollst).backcolor = Color.White
                textBox.Text = ""
                If aktProperty = "BackColor" Then
                    ' Applies the stored colour to the live object at once, so the preview matches
                    ' the panel before anything is saved.
                    Form1.aktObj.BackColor = textBox.BackColor
                    button = New System.Windows.Forms.Button

                    AddHandler button.Click, AddressOf Me.zeigeColorDialog
                    button.Location = New System.Drawing.Point(aktPos.X + 330, aktPos.Y)
                    button.Width = 120
                    button.Text = aktProperty
                    Form1.pannelEingabe.Controls.Add(button)
                Else
                    ' ForeColor has no button of its own here; anzeigeFont changes it together
                    ' with the font.
                    Form1.aktObj.ForeColor = textBox.BackColor
                End If
            End If
            aktPos = New System.Drawing.Point(aktPos.X, aktPos.Y + 20)
        Next

        'Auswahl der JSB anzeigen
        label = New System.Windows.Forms.Label

        label.Width = 100
        label.Text = "JScript-Befehl"
        label.Font = New Font("Verdana", 8, FontStyle.Regular)
        label.Location = aktPos
        Form1.pannelEingabe.Controls.Add(label)
        ' The JScript combo starts at x=120, and the function text box follows at x=220 on the
        ' same row.
        aktPos = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)

        combobox = New System.Windows.Forms.ComboBox
        combobox.Items.Add("onclick")
        combobox.Items.Add("onchange")
        ' Shows the saved event name; the user may also type one that is not in the list.
        combobox.Text = Form1.ElementStyle(Me.nameElementVollst).item("JSB")
        combobox.Width = 100
        combobox.Font = New Font("Verdana", 8, FontStyle.Regular)
        combobox.Location = aktPos
        Form1.pannelEingabe.Controls.Add(combobox)

        'Combo-Box referenzenliste ergänzen
        Me.listeElemente.Add("JSB", combobox)

        'TextBox für die JSB-Funktion definieren
        aktPos = New System.Drawing.Point(aktPos.X + 100, aktPos.Y)

        textBox = New System.Windows.Forms.TextBox
        ' JST is added to listeElemente under its key, because speicherWerte reads it back by that
        ' name.
        textBox.Text = Form1.ElementStyle(Me.nameElementVollst).item("JST")
        textBox.Width = 200
        textBox.Font = New Font("Verdana", 8, FontStyle.Regular)
        textBox.Location = aktPos
        Form1.pannelEingabe.Controls.Add(textBox)
        Me.listeElemente.Add("JST", textBox)

        aktPos = New System.Drawing.Point(aktPos.X, aktPos.Y + 20)

        'TextChangedHandler an alle Textboxen hängen (wenn vorhanden)
        For Each aktproperty As Control In Form1.pannelEingabe.Controls
            ' The exact type test matches only TextBox controls, including the read-only and
            ' disabled ones. Handlers are attached only now, after every initial value has been
            ' set, so building the panel never writes back to the object.
            If aktproperty.GetType Is GetType(TextBox) Then
                AddHandler CType(aktproperty, TextBox).TextChanged, AddressOf Me.TextBoxes_TextChanged
            End If
        Next

        'TextChangedHandler an alle RichTextboxen hängen (wenn vorhanden)
        For Each aktproperty As Control In Form1.pannelEingabe.Controls
            If aktproperty.GetType Is GetType(RichTextBox) Then
                ' Each RichTextBox edit is sent straight to the object's Text property.
                AddHandler CType(aktproperty, RichTextBox).TextChanged, AddressOf Me.RichTextBoxes_TextChanged
            End If
        Next

        'Liste erstellen
        listBox = New System.Windows.Forms.ListBox()
        listBox.Width = 500
        listBox.Height = 300

        ' The list box is placed at a fixed point and does not follow aktPos; speicherWerte clears
        ' it under the key "listbox".
        listBox.Location = New Point(0, 300)
        Form1.pannelEingabe.Controls.Add(listBox)
        Me.listeElemente.Add("listbox", listBox)

    End Sub


    ''' <summary>
    ''' Loads the file behind ImageLocation only to read its pixel size, resizes the object to that
    ''' size, moves its caption label below it and writes the new size into the Width and Height
    ''' boxes. The image is disposed at the end.
    ''' </summary>
    Private Sub aendereGroesseBild(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim image As Image
        image = System.Drawing.Image.FromFile(Form1.ObjZO(Me.nameElementVollst).ImageLocation)
        Form1.ObjZO(Me.nameElementVollst).height = (image.Height)
        Form1.ObjZO(Me.nameElementVollst).width = (image.Width)

        ' The label goes directly under the object: for example, with the object at (20,40) and a
        ' new height of 120, the label moves to (20,160).
        Form1.LabelZO(Me.nameElementVollst).location = New System.Drawing.Point(Form1.ObjZO(Me.nameElementVollst).Location.X, Form1.ObjZO(Me.nameElementVollst).Location.Y + Form1.ObjZO(Me.nameElementVollst).height)
        Form1.LabelZO(Me.nameElementVollst).text = Form1.ObjZO(Me.nameElementVollst).Location.ToString

        ' These writes fire TextBoxes_TextChanged, which sets Width and Height on Form1.aktObj by
        ' name; this requires Width and Height to be among the element's properties.
        Me.listeElemente.Item("Width").Text = image.Width.ToString
        Me.listeElemente.Item("Height").Text = image.Height.ToString
        image.Dispose()
    End Sub


    ''' <summary>
    ''' Runs when the id box loses focus. An empty value or an id that already points to a different
    ''' Form1.aktion is rejected and focus returns. A new id first removes every entry of Form1.id
    ''' whose value equals Form1.aktion and then adds itself. For example, if "name1" maps to the
    ''' current aktion and the user types "name2", "name1" is removed and "name2" is added.
    ''' </summary>
    Private Sub change_id(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If sender.text = "" Then
                MsgBox("Bitte vergeben Sie eine id.")
                sender.Focus()
                Exit Sub
            End If

            If Form1.id.Contains(sender.Text) = False Then
                'neue id noch nicht vorhanden, ggf. alte löschen
                Dim listeaktidentry As New SortedList
                ' Matching keys are collected first and removed afterwards, because removing
                ' entries inside this indexed loop would shift later positions.
                For i = 0 To Form1.id.Count - 1
                    If Form1.id.GetByIndex(i) = Form1.aktion Then
                        ' Only the keys of this helper list are used; the timestamp stored as the
                        ' value plays no part.
                        listeaktidentry.Add(Form1.id.GetKey(i), Now)
                    End If
                Next

                For Each sid As String In listeaktidentry.Keys
                    Form1.id.Remove(sid)
                    Form1.ListBox1.Items.Add("loesche " + sid)
                Next
                listeaktidentry.Clear()
                Form1.id.Add(sender.text, Form1.aktion)
            Else

                ' An id that already maps to the current aktion is left unchanged.
                If Form1.id.Contains(sender.Text) And Form1.id.Item(sender.Text) = Form1.aktion Then
                Else
                    If Form1.id.Contains(sender.Text) And Form1.id.Item(sender.Text) <> Form1.aktion Then
                        MsgBox("Nehmen Sie bitte eine andere id, diese ist bereits vergeben.")
                        sender.text = ""
                        sender.focus()
                        Exit Sub
                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    Private Sub TextBoxes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim x As Integer
        Dim y As Integer

        Try
            ' Late-bound set of the property named by the box, such as Width or Text. Exceptions
            ' are swallowed, so partial input like "12a" for Width is ignored until the text is
            ' valid.
            CallByName(Form1.aktObj, CType(sender, TextBox).Name, CallType.Set, CType(sender, TextBox).Text)
            If CType(sender, TextBox).Name = "Height" Then
                x = CType(Form1.aktObj.location.X, Integer)
                ' The label is moved below the object: for example, Y=40 and Height=25 give a
                ' label at Y=65.
                y = CType(Form1.aktObj.location.Y + Form1.aktObj.Height, Integer)
                Form1.LabelZO(Me.nameElementVollst).location = New System.Drawing.Point(x, y)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RichTextBoxes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            CallByName(Form1.aktObj, "Text", CallType.Set, CType(sender, RichTextBox).Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ausSpeicher(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Writing Text fires RichTextBoxes_TextChanged, so clipboard text also reaches the object.
        Me.listeElemente.Item("Text").Text = System.Windows.Forms.Clipboard.GetText

    End Sub

    Private Sub ausDatei(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim readText As String
        Dim filename As String

        ' create the dialog instance
        Using ofdDialog As New class_openFileDialog("Datei (*.txt)|*.txt")
            filename = CStr(ofdDialog.getUrl())
        End Using

        ' An empty file name from the dialog leaves the text unchanged.
        If filename = "" Then

        Else
            Using leseDatei As New class_save_read()
                readText = leseDatei.leseDatei(filename)
            End Using

            ' Like ausSpeicher, this write fires RichTextBoxes_TextChanged and so updates the
            ' object as well.
            Me.listeElemente.Item("Text").Text = readText

        End If

    End Sub


    Private Sub aendernChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The late-bound assignment converts the CheckState value to Boolean: Unchecked (0) gives
        ' False and any other state gives True.
        Form1.aktObj.checked = sender.CheckState
    End Sub

    ''' <summary>
    ''' Resets every alignment button to grundFarbe and marks the clicked one red; button captions
    ''' double as listeElemente keys. RichTextBox elements store the word in ElementStyle and the
    ''' hidden box. TextBox elements get HorizontalAlignment and Button or Label elements get the
    ''' middle-row ContentAlignment, set on ObjZO; speicherWerte later reads that value back from
    ''' the object.
    ''' </summary>
    Private Sub change_align(ByVal sender As System.Object, ByVal e As System.EventArgs)


        If Form1.aktion.IndexOf("RichTextBox") > -1 Then
            'Richtextbox
            Form1.ElementStyle(Form1.aktion).item("TextAlign") = sender.text
            Me.listeElemente.Item("TextAlign").text = sender.text
            Me.listeElemente.Item("Links").ForeColor = Me.grundFarbe
            Me.listeElemente.Item("Mittig").ForeColor = Me.grundFarbe
            Me.listeElemente.Item("Rechts").ForeColor = Me.grundFarbe
            Me.listeElemente.Item("Block").ForeColor = Me.grundFarbe
            ' The clicked button's caption (Links, Mittig, Rechts or Block) is also its key in
            ' listeElemente.
            Me.listeElemente.Item(sender.text).ForeColor = Color.Red

        Else

            Me.listeElemente.Item("Links").ForeColor = Me.grundFarbe
            Me.listeElemente.Item("Mittig").ForeColor = Me.grundFarbe
            Me.listeElemente.Item("Rechts").ForeColor = Me.grundFarbe
            Me.listeElemente.Item(sender.text).ForeColor = Color.Red

            ' TextBox.TextAlign takes a HorizontalAlignment, while Button and Label take a
            ' ContentAlignment.
            If Form1.aktion.IndexOf("TextBox") > -1 Then
                If sender.text = "Links" Then
                    CallByName(Form1.ObjZO(Form1.aktion), "TextAlign", CallType.Set, HorizontalAlignment.Left)
                End If

                If sender.text = "Rechts" Then
                    CallByName(Form1.ObjZO(Form1.aktion), "TextAlign", CallType.Set, HorizontalAlignment.Right)
                End If

                If sender.text = "Mittig" Then
                    CallByName(Form1.ObjZO(Form1.aktion), "TextAlign", CallType.Set, HorizontalAlignment.Center)
                End If

            ElseIf Form1.aktion.IndexOf("Button") > -1 Or Form1.aktion.IndexOf("Label") > -1 Then

                If sender.text = "Links" Then
                    CallByName(Form1.ObjZO(Form1.aktion), "TextAlign", CallType.Set, ContentAlignment.MiddleLeft)
                End If


                If sender.text = "Rechts" Then
                    CallByName(Form1.ObjZO(Form1.aktion), "TextAlign", CallType.Set, ContentAlignment.MiddleRight)
                End If

                If sender.text = "Mittig" Then
                    CallByName(Form1.ObjZO(Form1.aktion), "TextAlign", CallType.Set, ContentAlignment.MiddleCenter)
                End If
            End If
        End If

    End Sub

    Private Sub combo_hinzufuegen(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Using comboBoxPanel As New class_panel_combobox()
            ' Hands the panel's combo, stored under "combo", and the element name to
            ' class_panel_combobox.
            comboBoxPanel.hinzufuegen(Me.listeElemente.Item("combo"), nameElementVollst)
        End Using
    End Sub

    Private Sub combo_loeschen(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Using comboBoxPanel As New class_panel_combobox()
            ' Same hand-off as combo_hinzufuegen, calling loeschen instead.
            comboBoxPanel.loeschen(Me.listeElemente.Item("combo"), nameElementVollst)
        End Using
    End Sub

    Private Sub zeigeDialogPosition(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub zeigeDialogLoadImage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim filename As String
        ' create the dialog instance
        Using ofdDialog As New class_openFileDialog("Images (*.JPG;*.GIF;*.PNG)|*.JPG;*.GIF;*.PNG")
            filename = CStr(ofdDialog.getUrl())
        End Using

        ' An empty file name from the dialog leaves the image unchanged.
        If filename = "" Then

        Else
            ' Shows the chosen path in the disabled Image box; speicherWerte saves the path from
            ' aktObj.ImageLocation, not from this box.
            Me.listeElemente.Item("Image").text = filename
            Form1.aktObj.ImageLocation = filename
            ' Passes the object's current width and height, so the picture is stretched to the
            ' present size rather than resized to the file.
            ShowMyImage(Form1.aktObj.image, Form1.aktObj.Width, Form1.aktObj.Height)

        End If
    End Sub

    Sub ShowMyImage(ByVal fileToDisplay As Image, ByVal xSize As Integer, ByVal ySize As Integer)
        ' Sets up an image object to be displayed.
        ' Stretch the image to fit the pictureBox.
        Form1.aktObj.SizeMode = PictureBoxSizeMode.StretchImage
        ' ClientSize sets the inner drawing area, so any border is added on top of xSize by ySize.
        Form1.aktObj.ClientSize = New Size(xSize, ySize)
        Form1.aktObj.Image = fileToDisplay
    End Sub

    ''' <summary>
    ''' Rebuilds the current font from the stored FontName, FontSize and FontStyle and opens
    ''' class_fontDialog with it and the stored ForeColor. A Nothing result counts as cancel.
    ''' Otherwise the swatch, name and size boxes, the live object and the ElementStyle entries all
    ''' take the chosen font and colour.
    ''' </summary>
    Private Sub anzeigeFont(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim neuesFont As Font

        Dim fontNamen As String
        Dim fontsize As Single
        Dim fontFontFS As FontStyle

        Dim empf As Object

        fontNamen = CType(Form1.ElementStyle(Me.nameElementVollst).item("FontName"), String)
        fontsize = CType(Form1.ElementStyle(Me.nameElementVollst).item("FontSize"), Single)
        ' Only "Bold" is recognised; any other stored style opens the dialog with a regular font.
        If Form1.ElementStyle(Me.nameElementVollst).item("FontStyle") = "Bold" Then
            fontFontFS = FontStyle.Bold
        Else
            fontFontFS = Drawing.FontStyle.Regular
        End If

        neuesFont = New Font(fontNamen, fontsize, fontFontFS)

        Using fontDialogPanel As New class_fontDialog(neuesFont, Color.FromArgb(CType(Form1.ElementStyle(Me.nameElementVollst).item("ForeColor"), Integer)))
            empf = fontDialogPanel.oeffneFontDialog()
        End Using

        If empf Is Nothing Then
            Exit Sub
        End If

        Try
            ' The ForeColor box shows the colour as its background, the same swatch convention
            ' used in beschreibePan.
            Me.listeElemente.Item("ForeColor").BackColor = empf.Color
            Me.listeElemente.Item("FontName").text = empf.Font.Name
            Me.listeElemente.Item("FontSize").text = empf.Font.Size.ToString
            Form1.aktObj.ForeColor = empf.Color

            ' Colours go into the style list as ARGB integers, the form that beschreibePan
            ' converts back with Color.FromArgb.
            Form1.ElementStyle(Me.nameElementVollst).item("ForeColor") = empf.Color.ToARgb
            Form1.ElementStyle(Me.nameElementVollst).item("FontName") = empf.Font.Name
            Form1.ElementStyle(Me.nameElementVollst).item("FontSize") = empf.Font.Size

            Form1.aktObj.font = empf.Font
        Catch ex As Exception
            MsgBox("f Font " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The sender is the BackColor button, whose caption equals the property key, so sender.Text
    ''' indexes both ElementStyle and listeElemente.
    ''' </summary>
    Private Sub zeigeColorDialog(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Form1.ColorDialog1.FullOpen = True

        If Form1.ColorDialog1.ShowDialog() = DialogResult.OK Then
            ' Unlike speicherWerte, this writes into ElementStyle at once, as an ARGB integer.
            Form1.ElementStyle(Me.nameElementVollst).Item(sender.Text) = Form1.ColorDialog1.Color.ToArgb
            Form1.aktObj.BackColor = Form1.ColorDialog1.Color
            Me.listeElemente.Item(sender.text).backcolor = Form1.ColorDialog1.Color
        End If
    End Sub

    Private Function getMeinTyp()
        Return getMeinTyp
    End Function

    ''' <summary>
    ''' Requires a non-empty id. It then builds a fresh style list by walking the current keys and
    ''' takes each value from the live object or the panel control, replaces the element's entry,
    ''' places the label under the object, sets the active menu sender's Gruppe entry to 3,
    ''' re-raises its click and saves everything.
    ''' </summary>
    Private Sub speicherWerte(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.listeElemente.Item("id").text = "" Then
            MsgBox("Eine id ist unbedingt anzugeben.")
            Me.listeElemente.Item("id").Focus()
        Else
            'Speichern der Eigenschaften
            Try
                Dim empResult As String
                Dim NeueElementStyle As SortedList = New SortedList
                ' Only clears the panel's list box; the property names applied below are logged to
                ' Form1.ListBox1.
                Me.listeElemente.Item("listbox").Items.clear()

                For Each aktproperty As String In Form1.ElementStyle(Me.nameElementVollst).Keys
                    If aktproperty = "BackColor" Then
                        NeueElementStyle.add(aktproperty, Form1.aktObj.BackColor.ToArgb)
                    ElseIf aktproperty = "ForeColor" Then
                        NeueElementStyle.Add(aktproperty, Form1.aktObj.ForeColor.ToArgb)
                    ElseIf aktproperty = "FontName" Then
                        ' FontName also adds FontSize. Keys containing "Font" fall through every
                        ' branch, so FontSize is never added twice; other Font keys such as
                        ' FontStyle end up out of the new list.
                        NeueElementStyle.Add("FontName", Form1.ObjZO(Me.nameElementVollst).Font.Name)
                        NeueElementStyle.Add("FontSize", Form1.ObjZO(Me.nameElementVollst).Font.Size.ToString)
                    ElseIf aktproperty = "X" Then
                        ' X also adds Y. The Y key matches no branch, which avoids a duplicate Add
                        ' that SortedList would reject.
                        NeueElementStyle.Add("X", Form1.ObjZO(Me.nameElementVollst).location.X)
                        NeueElementStyle.Add("Y", Form1.ObjZO(Me.nameElementVollst).location.Y)
                    ElseIf aktproperty = "Image" Then
                        ' Appending "" turns a Nothing location into an empty string.
                        NeueElementStyle.Add(aktproperty, Form1.aktObj.ImageLocation & "")
                    ElseIf aktproperty = "Gruppe" Then
                        NeueElementStyle.Add(aktproperty, Me.listeElemente.Item(aktproperty).text)
                    ElseIf aktproperty = "TextAlign" And (Me.nameElementVollst.IndexOf("RichTextBox") > -1) Then
                        NeueElementStyle.Add(aktproperty, Me.listeElemente.Item(aktproperty).text)
                    ElseIf aktproperty = "TextAlign" And (Me.nameElementVollst.IndexOf("RichTextBox") = -1 And Me.nameElementVollst.IndexOf("ComboBox") = -1) Then
                        NeueElementStyle.Add(aktproperty, Form1.ObjZO(Me.nameElementVollst).TextAlign)
                    ElseIf aktproperty = "id" Or aktproperty = "JSB" Or aktproperty = "JST" Then
                        NeueElementStyle.Add(aktproperty, Me.listeElemente.Item(aktproperty).text)
                    ElseIf aktproperty = "Checked" Then
                        NeueElementStyle.Add(aktproperty, Me.listeElemente.Item(aktproperty).checked)
                        CallByName(Form1.aktObj, aktproperty, CallType.Set, Me.listeElemente.Item(aktproperty).checked)
                    ElseIf aktproperty = "Text" And Me.nameElementVollst.IndexOf("ComboBox") > -1 Then

                        'Inhaltsübernahme einer Combobox
                        empResult = ""
                        For Each inhalt As String In Form1.InhaltComboBox(Me.nameElementVollst).keys
                            ' Items are joined with a trailing separator: items "a" and "b" give
                            ' "a++b++".
                            empResult = empResult + inhalt + "++"
                        Next
                        NeueElementStyle.Add(aktproperty, empResult)
                    ElseIf aktproperty.IndexOf("Font") = -1 And aktproperty <> "X" And aktproperty <> "Y" And aktproperty <> "location" And aktproperty <> "TextAlign" Then

                        NeueElementStyle.Add(aktproperty, Me.listeElemente.Item(aktproperty).text)
                        Form1.ListBox1.Items.Add(aktproperty)
                        ' Besides saving the text, this applies it to the object by name, so the
                        ' object and the saved style agree.
                        CallByName(Form1.aktObj, aktproperty, CallType.Set, Me.listeElemente.Item(aktproperty).text)

                    End If
                Next

                ' The new list replaces the old one, so keys that matched no branch are dropped
                ' from the element's style.
                Form1.ElementStyle(Me.nameElementVollst) = NeueElementStyle


                Dim x, y As Integer
                x = CType(Form1.aktObj.location.X, Integer)
                y = CType(Form1.aktObj.location.Y + Form1.aktObj.Height, Integer)
                ' Same placement as in TextBoxes_TextChanged: the label's top is set to the
                ' object's top plus its height.
                Form1.LabelZO(Me.nameElementVollst).location = New System.Drawing.Point(x, y)

                ' Makes sure the menu sender has a Gruppe entry before setting it, so the
                ' assignment below has a key to update.
                If Form1.Gruppe.IndexOfKey(Form1.aktives_menue_sender.Name) = -1 Then
                    Form1.Gruppe.Add(Form1.aktives_menue_sender.Name, 0)
                End If

                Form1.Gruppe.Item(Form1.aktives_menue_sender.Name) = 3
                ' Re-runs the stored menu click with its original arguments after the style has
                ' been replaced.
                Form1.click_Event(Form1.aktives_menue_sender, Form1.aktives_menue_e)

                Using class_speicher_alle_daten As New class_speicher_alle_daten
                    class_speicher_alle_daten.speicher_alle_daten()
                End Using
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Set by the first Dispose call, so later calls do nothing more.
    ''' </summary>
    Private disposedValue As Boolean = False        ' So ermitteln Sie überflüssige Aufrufe

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is held to release; only the flag changes.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Dieser Code wurde von Visual Basic hinzugefügt, um ordnungsgemäß die Klasse von IDisposable zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Löschen Sie andere Status (verwalteter Typ).
        ' Freigeben nicht verwalteter Ressourcen (nicht verwalteter Typ)
        ' Die größten Verunreinigungen auf Null festlegen 
        Dispose(True)
        ' Nothing is left for a finaliser to do once Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
