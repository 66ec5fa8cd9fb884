' Builds a Windows Forms control at run time from a saved style description and places it on
' Form1's editing panel. The constructor takes the element's full name and uses the part before
' the first underscore to call one of the ...UP methods by name. That method creates the control,
' hooks its mouse and key events and hands it to erzeigeElement; picture boxes do the same work in
' their own method. Properties come from the SortedList that Form1.ElementStyle returns for the
' full name, and the control, a coordinate label under it and the name are then recorded in
' Form1's collections. Right presses open Form1's context menu, while left clicks and key presses
' go to Form1's handlers.
Option Explicit On

Public Class class_ladeElemente
    Implements IDisposable


    Private cNE As class_newElement
    Private nameVollst As String
    Private elem As String
    ''' <summary>
    ''' Only Dispose reads and sets this flag, and the class releases nothing itself.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' The full name must contain an underscore: for "Button_3" the trimmed prefix is "Button" and
    ''' ButtonUP runs. Without an underscore IndexOf gives -1 and Substring throws before the Try,
    ''' so the exception reaches the caller. A prefix with no matching ...UP method fails inside the
    ''' Try and is only shown in a message box.
    ''' </summary>
    Sub New(ByVal elementNameVollst)
        nameVollst = Trim(elementNameVollst) 'vbcrlf entferen
        elem = nameVollst.Substring(0, nameVollst.IndexOf("_"))
        Try
            CallByName(Me, Trim(elem) & "UP", CallType.Method)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a label placed directly below objI, at its Y plus its height, whose text is the
    ''' control's location. For example, a control at (10, 20) with height 25 gives a label at (10,
    ''' 45) reading {X=10,Y=20}. The caller adds the label to the panel.
    ''' </summary>
    Public Function erzeugeKoorLabel(ByVal objI)
        Dim l1 As New Label
        l1.Location = New Point(objI.location.X, objI.location.Y + objI.Height)
        l1.Text = objI.location.ToString
        Return l1
    End Function

#Region "class_ElementUp"
    ''' <summary>
    ''' Each ...UP method is reached only through the constructor's CallByName, so its name must
    ''' stay the type prefix plus "UP". Handlers are attached before erzeigeElement adds the control
    ''' to the panel.
    ''' </summary>
    Sub ButtonUP()
        Try
            Dim objTemp As New Button
            AddHandler objTemp.MouseDown, AddressOf ContextMenue
            AddHandler objTemp.MouseClick, AddressOf myClickNewElement
            AddHandler objTemp.KeyDown, AddressOf myKeyDownNewElement
            erzeigeElement(objTemp)
        Catch ex As Exception
            MsgBox("f Label " & ex.Message)
        End Try
    End Sub
    Sub LabelUP()
        Try
            Dim objTemp As New Label
            AddHandler objTemp.MouseDown, AddressOf ContextMenue
            AddHandler objTemp.MouseClick, AddressOf myClickNewElement
            AddHandler objTemp.KeyDown, AddressOf myKeyDownNewElement
            erzeigeElement(objTemp)
        Catch ex As Exception
            MsgBox("f Label " & ex.Message)
        End Try
    End Sub


    Sub TextBoxUP()
        Try
            Dim objTemp As New TextBox
            AddHandler objTemp.MouseDown, AddressOf ContextMenue
            AddHandler objTemp.MouseClick, AddressOf myClickNewElement
            AddHandler objTemp.KeyDown, AddressOf myKeyDownNewElement
            erzeigeElement(objTemp)
        Catch ex As Exception
            MsgBox("f Textbox " & ex.Message)
        End Try
    End Sub
    Sub ComboBoxUP()
        Try
            Dim objTemp As New ComboBox
            AddHandler objTemp.MouseDown, AddressOf ContextMenue
            AddHandler objTemp.MouseClick, AddressOf myClickNewElement
            AddHandler objTemp.KeyDown, AddressOf myKeyDownNewElement
            erzeigeElement(objTemp)
        Catch ex As Exception
            MsgBox("f Textbox " & ex.Message)
        End Try
    End Sub
    Sub RichTextBoxUP()
        Try
            Dim objTemp As New RichTextBox
            ' Scroll bars are switched off first, so a ScrollBars key in the stored style would
            ' still override this.
            objTemp.ScrollBars = RichTextBoxScrollBars.None
            AddHandler objTemp.MouseDown, AddressOf ContextMenue
            AddHandler objTemp.MouseClick, AddressOf myClickNewElement
            AddHandler objTemp.KeyDown, AddressOf myKeyDownNewElement
            erzeigeElement(objTemp)
        Catch ex As Exception
            MsgBox("f RichTextBox " & ex.Message)
        End Try
    End Sub
    Sub RadioButtonUP()
        Try
            Dim objTemp As New RadioButton
            AddHandler objTemp.MouseDown, AddressOf ContextMenue
            AddHandler objTemp.MouseClick, AddressOf myClickNewElement
            AddHandler objTemp.KeyDown, AddressOf myKeyDownNewElement
            erzeigeElement(objTemp)
        Catch ex As Exception
            MsgBox("f RichTextBox " & ex.Message)
        End Try
    End Sub
    Sub CheckBoxUP()
        Try
            Dim objTemp As New CheckBox
            AddHandler objTemp.MouseDown, AddressOf ContextMenue
            AddHandler objTemp.MouseClick, AddressOf myClickNewElement
            AddHandler objTemp.KeyDown, AddressOf myKeyDownNewElement
            erzeigeElement(objTemp)
        Catch ex As Exception
            MsgBox("f CheckBox " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keys of the style list are visited in sorted order. Keys consumed elsewhere (Y with X,
    ''' FontSize and FontStyle with FontName) and the keys Gruppe, id, JSB and JST are never set as
    ''' properties. Any exception, such as a missing style entry or a property the control lacks,
    ''' stops the rest of the method and is only shown in a message box, so the control may not get
    ''' added.
    ''' </summary>
    Sub erzeigeElement(ByVal objI)
        Try
            Dim nameKurz As String
            nameKurz = nameVollst
            Dim liste As SortedList = Form1.ElementStyle(nameVollst)

            ' For rich text boxes the stored text is also kept in Form1.ablageText under the full
            ' name, replacing an earlier value when the name is already present.
            If nameVollst.IndexOf("RichTextBox") > -1 Then
                If Form1.ablageText.Contains(nameVollst) = False Then
                    Form1.ablageText.Add(nameVollst, liste("Text")) ''hinzufügen WICHTIG!!!!!

                Else
                    Form1.ablageText(nameVollst) = liste("Text") ''hinzufügen WICHTIG!!!!!


                End If

            End If
            For Each property_element As String In liste.Keys
                If property_element = "X" Then
                    ' X and Y are applied together when X is met, and Y is skipped below.
                    objI.Location = New Point(liste("X"), liste("Y"))
                ElseIf property_element = "BackColor" Or property_element = "ForeColor" Then
                    ' Colors are stored as ARGB integers and turned back into Color values.
                    CallByName(objI, property_element, CallType.Set, Color.FromArgb(liste(property_element)))
                ElseIf property_element = "FontName" Then
                    Dim lName As String = liste("FontName")
                    ' Only the exact style "Bold" gives bold, and anything else gives regular.
                    Dim lSize As Single = liste("FontSize")
                    Dim lstyle As FontStyle
                    If liste("FontStyle") = "Bold" Then
                        lstyle = FontStyle.Bold
                    Else
                        lstyle = FontStyle.Regular
                    End If

                    ' FontSize must convert to Single. FontSize and FontStyle never reach the
                    ' generic branch, because their names contain Font.
                    Dim fount = New Font(lName, lSize, lstyle)
                    CallByName(objI, "Font", CallType.Set, fount)


                ElseIf property_element = "TextAlign" And (nameVollst.IndexOf("RichTextBox") > -1 Or nameVollst.IndexOf("ComboBox") > -1) Then


                ElseIf property_element = "Text" And nameVollst.IndexOf("ComboBox") > -1 Then
                    ' Combo box text holds the item list, and a new entry for the name is added to
                    ' Form1.InhaltComboBox. Items load only when the text contains "++": "a++b"
                    ' splits on + into a, an empty part and b, and dropping the empty part gives
                    ' items a and b. Text without "++" adds no items, and a repeated item makes
                    ' SortedList.Add throw.
                    Form1.InhaltComboBox.Add(nameVollst, New SortedList)
                    If liste("Text").indexOf(("++")) > -1 Then
                        For Each intmp As String In liste("Text").ToString.Split("+"c)
                            If intmp <> "" Then
                                Form1.InhaltComboBox(nameVollst).add(intmp, Now)
                                objI.items.add(intmp)
                            End If
                        Next
                    End If

                ElseIf property_element.IndexOf("Font") = -1 And property_element <> "Y" And property_element <> "Gruppe" And property_element <> "id" And property_element <> "JSB" And property_element <> "JST" Then

                    ' Every remaining key is set as a property of the same name by late binding.
                    ' TextAlign never gets here for rich text and combo boxes, because of the
                    ' empty branch above.
                    CallByName(objI, property_element, CallType.Set, liste(property_element)) 'Eigenschaft zuweisen
                End If
            Next

            ' The full name becomes the control's Name and its key in the Form1 collections below,
            ' and the coordinate label shares it.
            objI.Name = nameKurz

            Form1.SplitContainer1.Panel2.Controls.Add(objI) 'in Panel
            Dim l1 As Label = erzeugeKoorLabel(objI)
            l1.name = nameKurz
            Form1.SplitContainer1.Panel2.Controls.Add(l1) 'in Panel
            Form1.ObjZO.add(nameKurz, objI) 'Objekte werden gespeichert
            Form1.LabelZO.add(nameKurz, l1) 'Objekte werden gespeichert
            ' Coordinate labels are shown only while CheckBox3 is checked.
            If Form1.CheckBox3.Checked = False Then
                l1.Visible = False
            End If
            Form1.newElement.Add(nameKurz, objI)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Stretches the image into Form1.aktObj at the given client size, which is 50 by 50 unless
    ''' given.
    ''' </summary>
    Sub ShowMyImage(ByVal obj As Object, ByVal fileToDisplay As Image, Optional ByVal xSize As Integer = 50, Optional ByVal ySize As Integer = 50)
        Form1.aktObj.SizeMode = PictureBoxSizeMode.StretchImage
        Form1.aktObj.ClientSize = New Size(xSize, ySize)
        Form1.aktObj.Image = fileToDisplay
    End Sub

    ''' <summary>
    ''' Picture boxes run their own style loop: Image is handled specially, and Font keys are set as
    ''' plain properties. Handlers are attached after styling, and the control is registered in the
    ''' same Form1 collections.
    ''' </summary>
    Sub PictureBoxUP()
        Try
            Dim liste As SortedList = Form1.ElementStyle(nameVollst)
            Dim name As String
            name = nameVollst
            Dim ablage As New PictureBox
            For Each element_eigenschaft As String In liste.Keys


                If element_eigenschaft = "X" Then
                    ablage.Location = New Point(liste("X"), liste("Y"))
                ElseIf element_eigenschaft = "Image" Then

                    ' An empty path shows the ixriro resource as a placeholder.
                    If liste(element_eigenschaft) = "" Then
                        CallByName(ablage, "Image", CallType.Set, My.Resources.ixriro)

                    Else
                        ' A non-empty value goes to ImageLocation, which loads the picture from
                        ' that location, and the box then stretches it to its current size.
                        CallByName(ablage, "ImageLocation", CallType.Set, liste(element_eigenschaft))
                        ablage.SizeMode = PictureBoxSizeMode.StretchImage
                        ablage.ClientSize = New Size(ablage.Width, ablage.Height)
                        ablage.Image = ablage.Image
                    End If

                ElseIf element_eigenschaft <> "Y" And element_eigenschaft <> "Gruppe" And element_eigenschaft <> "id" And element_eigenschaft <> "JSB" And element_eigenschaft <> "JST" Then
                    CallByName(ablage, element_eigenschaft, CallType.Set, liste(element_eigenschaft))
                End If
            Next

            ablage.Name = name
            AddHandler ablage.MouseDown, AddressOf ContextMenue
            AddHandler ablage.MouseClick, AddressOf myClickNewElement
            AddHandler ablage.KeyDown, AddressOf myKeyDownNewElement

            Form1.SplitContainer1.Panel2.Controls.Add(ablage)


            Dim l1 As Label = erzeugeKoorLabel(ablage)
            l1.name = name
            Form1.SplitContainer1.Panel2.Controls.Add(l1) 'in Panel


            Form1.ObjZO.add(name, ablage) 'Objekte werden gespeichert
            Form1.LabelZO.Add(name, l1)
            If Form1.CheckBox3.Checked = False Then
                l1.Visible = False
            End If
            Form1.newElement.Add(name, ablage)
        Catch ex As Exception
            MsgBox("f pictureBox " & ex.Message)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Only left clicks reach Form1.click_Event; right presses are handled by ContextMenue on
    ''' MouseDown.
    ''' </summary>
    Sub myClickNewElement(ByVal system As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then Form1.click_Event(system, e) 'New Events Special Method

    End Sub
    ''' <summary>
    ''' Every key press is forwarded unchanged.
    ''' </summary>
    Public Sub myKeyDownNewElement(ByVal system As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Form1.key_Event(system, e) 'New Events Special Method
    End Sub



#Region "Hinzufügen von Methoden"
    ''' <summary>
    ''' On a right button press, stores the control and its event args on Form1 so the menu's items
    ''' know which element they act on. It then opens ContextMenuStrip1 at the cursor's screen
    ''' position.
    ''' </summary>
    Private Sub ContextMenue(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Form1.aktives_menue_sender = sender
            Form1.aktives_menue_e = e
            Dim cmpos As New Point
            cmpos.X = System.Windows.Forms.Cursor.Position.X
            cmpos.Y = System.Windows.Forms.Cursor.Position.Y
            Form1.ContextMenuStrip1.Show(cmpos)
        End If
    End Sub

#End Region

#Region "IDisposable Support"


    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only marks the object disposed; the created controls stay on the panel.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie oben in Dispose(disposing As Boolean) Bereinigungscode ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
