''' <summary>
''' Builds one HTML form page as a string from the controls listed in Form1.newElement, placing each
''' at its on-screen coordinates with absolute CSS positioning. The constructor fills three lookup
''' tables and writes a fixed head. For each element key it then sets nameElement and uses
''' CallByName to call the method named "form" plus the key's text before its first underscore, then
''' appends that markup and finally the foot. Each form method reads the element's stored settings
''' from Form1.ElementStyle and its live control from Form1.ObjZO, gathers CSS properties in the
''' shared arrayStyle and writes them into a style attribute. getWebseite then turns characters
''' above code 160 into numeric entities and returns the page, while Form1.ListBox1 collects trace
''' lines throughout.
''' </summary>
Public Class class_vorschau_webbrowser1
    Implements IDisposable

    ''' <summary>
    ''' Page text under construction. It is complete after the constructor and is rewritten in place
    ''' by getWebseite. A second call to getWebseite therefore finds only entity text and returns
    ''' the same result.
    ''' </summary>
    Private doc As String
    ''' <summary>
    ''' Key of the element being rendered. The form methods take no parameters and read this field,
    ''' so it must be set before each CallByName.
    ''' </summary>
    Private nameElement As String
    ''' <summary>
    ''' Maps a control property name to the CSS property name used in the style attribute. The
    ''' generic branches look up ZO_HTML(s). A key from Form1.ZO_style that is missing here yields
    ''' Nothing, and arrayStyle.Add then throws, which ends the whole build in the constructor's
    ''' Catch.
    ''' </summary>
    Private ZO_HTML As New SortedList
    ''' <summary>
    ''' Only the keys are consulted, through Contains. A CSS property named here gets "px" after its
    ''' number, so left 120 is written as "left:120px;". Any other property is written without a
    ''' unit.
    ''' </summary>
    Private ZO_fix As New SortedList
    ''' <summary>
    ''' Scratch list shared by all form methods and recreated at the start of each one. Being a
    ''' SortedList, it emits properties in key order, and adding the same CSS name twice for one
    ''' element throws.
    ''' </summary>
    Private arrayStyle As SortedList
    ''' <summary>
    ''' Per control type, maps an alignment label to a CSS text-align value. Only formRichTextBox
    ''' reads it.
    ''' </summary>
    Private ZO_TextAlign As New SortedList

    ''' <summary>
    ''' The lookup tables must be filled before the loop, because every form method reads ZO_HTML
    ''' and ZO_fix.
    ''' </summary>
    Public Sub New()

        Try
            ' Clears the trace so that it shows only this build.
            Form1.ListBox1.Items.Clear()
            getZO_TextAlign()
            getZO_HTML()
            getZO_fix()
            doc = getHead()

            ' Elements appear in the page in the enumeration order of newElement's keys.
            For Each S As String In Form1.newElement.Keys
                nameElement = S
                ' The key "Button_3" calls formButton. A key without "_" makes IndexOf return -1
                ' and Substring throw. A key with no matching method makes CallByName throw.
                ' Either way the Catch shows the message, the remaining elements are skipped and
                ' doc gets no foot.
                doc = doc & CallByName(Me, "form" + S.Substring(0, S.IndexOf("_")), CallType.Method)
                doc = doc + vbNewLine
            Next
            ' The foot is reached only when every element rendered without an exception.
            doc = doc & getFoot()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The keys are the stored alignment labels. formRichTextBox looks its TextAlign setting up
    ''' here, so "Mittig" becomes "center". Any other label yields Nothing, which SortedList accepts
    ''' as a value, and the result is "text-align:;".
    ''' </summary>
    Private Sub getZO_TextAlign()
        Dim lf As New SortedList
        lf.Add("Rechts", "right")
        lf.Add("Links", "left")
        lf.Add("Mittig", "center")
        lf.Add("Block", "justify")
        ZO_TextAlign.Add("RichTextBox", lf)
    End Sub
    ''' <summary>
    ''' "X" and "Y" have no entry here. Location goes through the dedicated X branches, and the
    ''' generic branches skip "Y".
    ''' </summary>
    Private Sub getZO_HTML()
        ZO_HTML.Add("Font", "?")
        ZO_HTML.Add("Text", "text")
        ZO_HTML.Add("BackColor", "background-color")
        ZO_HTML.Add("ForeColor", "color")
        ZO_HTML.Add("Height", "height")
        ZO_HTML.Add("Width", "width")
        ZO_HTML.Add("TextAlign", "text-align")
        ZO_HTML.Add("location", "?")
    End Sub

    ''' <summary>
    ''' The Now values are stored but never read, because only the presence of a key matters.
    ''' </summary>
    Private Sub getZO_fix()
        'Wenn zum erstellen einer Maske gebraucht, hier eintragen
        ZO_fix.Add("top", Now)
        ZO_fix.Add("left", Now)
        ZO_fix.Add("height", Now)
        ZO_fix.Add("width", Now)
        ZO_fix.Add("font-size", Now)
    End Sub
    ''' <summary>
    ''' Returns the finished page with characters above code 160 written as numeric entities. Each
    ''' replacement is also logged to ListBox1.
    ''' </summary>
    Function getWebseite()
        Dim AC As New SortedList
        ' Walks every character of doc once and collects the distinct ones that need an entity.
        For i = 0 To doc.Length - 1
            Dim S As String = doc.Substring(i, 1)
            ' Every character with a code above 160 becomes a numeric entity, for example "ü" (Asc
            ' 252) becomes "&#252;". Characters up to 160 stay as they are. AC holds each
            ' character once, so each is replaced only once.
            If Asc(S) > 160 And Not AC.Contains(S) Then AC.Add(S, "&#" & Asc(S) & ";")
        Next
        ' One Replace per distinct character covers all of its occurrences. The entity text
        ' contains only "&", "#", digits and ";", so it is never matched again.
        For Each S As String In AC.Keys
            doc = doc.Replace(S, AC(S))
            Form1.ListBox1.Items.Add(S & " " & AC(S))
        Next
        Return doc
    End Function

    ''' <summary>
    ''' Opens the document and a POST form named maske with an empty hidden inputBCode field. The
    ''' form stays open so that every element lands inside it until getFoot closes it.
    ''' </summary>
    Private Function getHead()
        Return "<html>" & _
                    "<header></header>" & _
                    "<body>" & vbNewLine & _
                    "<!--script-->" & vbNewLine & _
                    "<Form name='maske' method='POST'>" & vbNewLine & _
                    "<input type='hidden' name='inputBCode' value=''>" & vbNewLine
    End Function

    ''' <summary>
    ''' Closes the form, body and html opened by getHead. The constructor appends it last.
    ''' </summary>
    Private Function getFoot()
        Return "</Form>" & vbNewLine & _
                "</body>" & vbNewLine & _
                "</html>" & vbNewLine
    End Function

    Private Function einElement(ByVal inputName)
        Return ""
    End Function

    ''' <summary>
    ''' Renders a button input. BackColor and ForeColor come from the stored ARGB integer rather
    ''' than from the live control.
    ''' </summary>
    Function formButton()
        Dim text As String
        Dim zoElement As SortedList
        Dim zoStyle As String
        arrayStyle = New SortedList

        ' The SortedList of this element's stored settings. Its keys decide which CSS properties
        ' are written.
        zoElement = Form1.ElementStyle(nameElement)

        ' "FontName" stands for the whole font, and "X" stands for the whole location, which
        ' writes top as well. That is why the generic branch below excludes "Y".
        For Each s As String In zoElement.Keys
            If s = "FontName" Then
                ' The invariant culture keeps a decimal point, so a size of 8.25 is written as
                ' "8.25" rather than "8,25" under a German culture.
                arrayStyle.Add("font-size", Convert.ToString(Form1.ObjZO(nameElement).Font.Size, Globalization.CultureInfo.InvariantCulture))
                arrayStyle.Add("font-family", Form1.ObjZO(nameElement).Font.Name)
            ElseIf s = "X" Then
                Form1.ListBox1.Items.Add(nameElement & " X " & Form1.ObjZO(nameElement).location.X.ToString & " Y " & Form1.ObjZO(nameElement).location.Y.ToString)
                arrayStyle.Add("left", Form1.ObjZO(nameElement).location.X.ToString)
                arrayStyle.Add("top", Form1.ObjZO(nameElement).location.Y.ToString)
            ElseIf s = "BackColor" Then
                ' The stored value -16777216 (0xFF000000) gives black, which is written as
                ' "#000000".
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Color.FromArgb(zoElement(s))))
                arrayStyle.Add(ZO_HTML(s), getHexColor(Color.FromArgb(zoElement(s))))
            ElseIf s = "ForeColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Color.FromArgb(zoElement(s))))
                arrayStyle.Add(ZO_HTML(s), getHexColor(Color.FromArgb(zoElement(s))))
            ElseIf s = "TextAlign" Then
                ' Only the middle row of ContentAlignment is written. Top and bottom alignments
                ' add no text-align.
                If zoElement("TextAlign") = ContentAlignment.MiddleLeft Then arrayStyle.Add(ZO_HTML(s), "left")
                If zoElement("TextAlign") = ContentAlignment.MiddleCenter Then arrayStyle.Add(ZO_HTML(s), "center")
                If zoElement("TextAlign") = ContentAlignment.MiddleRight Then arrayStyle.Add(ZO_HTML(s), "right")
            ElseIf Form1.ZO_style.Contains(s) And s <> "Y" Then
                Form1.ListBox1.Items.Add("hier " & ZO_HTML(s) & " " & Form1.ElementStyle(nameElement).item(s))
                arrayStyle.Add(ZO_HTML(s), Form1.ElementStyle(nameElement).item(s))
            End If
        Next

        ' Absolute positioning lets the left and top values place the element at the control's
        ' coordinates.
        zoStyle = "position:absolute;"
        ' With left 10, top 20 and color #FF0000 this yields
        ' "position:absolute;color:#FF0000;left:10px;top:20px;", with keys in sorted order.
        For Each S As String In arrayStyle.Keys
            If ZO_fix.Contains(S) Then
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & "px;"
            Else
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & ";"
            End If

        Next

        text = ""
        ' An event attribute is written only when both JSB and JST are non-empty. A missing key
        ' returns Nothing, which compares equal to "", so it adds nothing. JSB "onclick" with JST
        ' "go()" gives onclick="go()".
        If Form1.ElementStyle(nameElement).item("JSB") <> "" And Form1.ElementStyle(nameElement).item("JST") <> "" Then
            text = Form1.ElementStyle(nameElement).item("JSB") & "=" & Chr(34) & Form1.ElementStyle(nameElement).item("JST") & Chr(34)

        End If
        ' The stored id serves as both name and id, and the Text setting becomes the button
        ' caption.
        Return "<input " & text & _
                " type='button'" & _
                " name='" & zoElement("id") & "'" & _
                " id='" & zoElement("id") & "'" & _
                " value='" & Form1.ElementStyle(nameElement).item("Text") & "'" & _
                " style='" & zoStyle & "'>"
    End Function

    ''' <summary>
    ''' Renders a label. Here the colors come from the live control, and bold text adds font-weight.
    ''' </summary>
    Function formLabel()
        Dim text As String
        Dim zoElement As SortedList
        Dim zoStyle As String
        arrayStyle = New SortedList

        zoElement = Form1.ElementStyle(nameElement)

        For Each s As String In zoElement.Keys
            If s = "FontName" Then
                arrayStyle.Add("font-size", Convert.ToString(Form1.ObjZO(nameElement).Font.Size, Globalization.CultureInfo.InvariantCulture))
                arrayStyle.Add("font-family", Form1.ObjZO(nameElement).Font.Name)
                ' FontStyle.ToString must be exactly "Bold". Bold plus italic gives "Bold,
                ' Italic", and then no font-weight is written.
                If Form1.ObjZO(nameElement).Font.style.ToString = "Bold" Then
                    arrayStyle.Add("font-weight", "bold")
                End If
            ElseIf s = "X" Then
                ' Integers are stored here, but they concatenate to the same text as the strings
                ' used in formButton.
                arrayStyle.Add("left", Form1.ObjZO(nameElement).location.X)
                arrayStyle.Add("top", Form1.ObjZO(nameElement).location.Y)
            ElseIf s = "BackColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).BackColor))
                arrayStyle.Add(ZO_HTML(s), getHexColor(Form1.ObjZO(nameElement).BackColor))
            ElseIf s = "ForeColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).ForeColor))
                arrayStyle.Add(ZO_HTML(s), getHexColor(Form1.ObjZO(nameElement).ForeColor))
            ElseIf s = "TextAlign" Then
                If zoElement("TextAlign") = ContentAlignment.MiddleLeft Then arrayStyle.Add(ZO_HTML(s), "left")
                If zoElement("TextAlign") = ContentAlignment.MiddleCenter Then arrayStyle.Add(ZO_HTML(s), "center")
                If zoElement("TextAlign") = ContentAlignment.MiddleRight Then arrayStyle.Add(ZO_HTML(s), "right")
            ElseIf Form1.ZO_style.Contains(s) And s <> "Y" Then
                Form1.ListBox1.Items.Add("hier " & ZO_HTML(s) & " " & Form1.ElementStyle(nameElement).item(s))
                arrayStyle.Add(ZO_HTML(s), Form1.ElementStyle(nameElement).item(s))
            End If
        Next

        zoStyle = "position:absolute;"
        For Each S As String In arrayStyle.Keys
            If ZO_fix.Contains(S) Then
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & "px;"
            Else
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & ";"
            End If
        Next
        text = ""
        If Form1.ElementStyle(nameElement).item("JSB") <> "" And Form1.ElementStyle(nameElement).item("JST") <> "" Then
            text = Form1.ElementStyle(nameElement).item("JSB") & "=" & Chr(34) & Form1.ElementStyle(nameElement).item("JST") & Chr(34)

        End If
        ' The Text setting becomes the element content rather than an attribute.
        Return "<Label" & _
                " name='" & zoElement("id") & "'" & _
                " id='" & zoElement("id") & "' " & text & _
                " style='" & zoStyle & "'>" & _
                Form1.ElementStyle(nameElement).item("Text") & "</Label>"
    End Function

    ''' <summary>
    ''' Renders a text input whose value is an HTML comment holding the id.
    ''' </summary>
    Function formTextBox()
        Dim text As String
        Dim zoElement As SortedList
        Dim zoStyle As String
        arrayStyle = New SortedList

        zoElement = Form1.ElementStyle(nameElement)

        For Each s As String In zoElement.Keys
            If s = "FontName" Then
                arrayStyle.Add("font-size", Convert.ToString(Form1.ObjZO(nameElement).Font.Size, Globalization.CultureInfo.InvariantCulture))
                arrayStyle.Add("font-family", Form1.ObjZO(nameElement).Font.Name)
            ElseIf s = "X" Then
                arrayStyle.Add("left", Form1.ObjZO(nameElement).location.X)
                arrayStyle.Add("top", Form1.ObjZO(nameElement).location.Y)
            ElseIf s = "BackColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).BackColor))
                arrayStyle.Add(ZO_HTML(s), getHexColor(Form1.ObjZO(nameElement).BackColor))
            ElseIf s = "ForeColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).ForeColor))
                arrayStyle.Add(ZO_HTML(s), getHexColor(Form1.ObjZO(nameElement).ForeColor))
            ElseIf s = "TextAlign" Then
                ' A TextBox uses HorizontalAlignment.
                If zoElement("TextAlign") = HorizontalAlignment.Left Then arrayStyle.Add(ZO_HTML(s), "left")
                If zoElement("TextAlign") = HorizontalAlignment.Center Then arrayStyle.Add(ZO_HTML(s), "center")
                If zoElement("TextAlign") = HorizontalAlignment.Right Then arrayStyle.Add(ZO_HTML(s), "right")
            ElseIf Form1.ZO_style.Contains(s) And s <> "Y" Then
                Form1.ListBox1.Items.Add("hier " & ZO_HTML(s) & " " & Form1.ElementStyle(nameElement).item(s))
                arrayStyle.Add(ZO_HTML(s), Form1.ElementStyle(nameElement).item(s))
            End If
        Next

        zoStyle = "position:absolute;"
        For Each S As String In arrayStyle.Keys
            If ZO_fix.Contains(S) Then
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & "px;"
            Else
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & ";"
            End If
        Next
        text = ""
        If Form1.ElementStyle(nameElement).item("JSB") <> "" And Form1.ElementStyle(nameElement).item("JST") <> "" Then
            text = Form1.ElementStyle(nameElement).item("JSB") & "=" & Chr(34) & Form1.ElementStyle(nameElement).item("JST") & Chr(34)

        End If

        ' An id "kunde" gives value='<!--kunde-->'. The stored Text is not written.
        Return "<input type='TextBox'" & _
                " name='" & zoElement("id") & "'" & _
                " id='" & zoElement("id") & "' " & text & _
                " value='<!--" & zoElement("id") & "-->'" & _
                " style='" & zoStyle & "'>"
    End Function

    ''' <summary>
    ''' Renders a select list. Its options come from Form1.InhaltComboBox, or else a comment with
    ''' the id stands in the list.
    ''' </summary>
    Function formComboBox()
        Dim text As String
        Dim zoListe As String = ""
        Dim zoElement As SortedList
        Dim zoStyle As String
        arrayStyle = New SortedList

        zoElement = Form1.ElementStyle(nameElement)

        For Each s As String In zoElement.Keys
            If s = "FontName" Then
                arrayStyle.Add("font-size", Convert.ToString(Form1.ObjZO(nameElement).Font.Size, Globalization.CultureInfo.InvariantCulture))
                arrayStyle.Add("font-family", Form1.ObjZO(nameElement).Font.Name)
            ElseIf s = "X" Then
                arrayStyle.Add("left", Form1.ObjZO(nameElement).location.X)
                arrayStyle.Add("top", Form1.ObjZO(nameElement).location.Y)
            ElseIf s = "BackColor" Then
            ElseIf s = "ForeColor" Then
            ElseIf s = "TextAlign" Then
            ElseIf s = "Text" And Form1.InhaltComboBox.Contains(nameElement) Then
                ' Each non-empty key becomes one option, used as both value and label, in the
                ' collection's key order. When the element has no entry in InhaltComboBox, "Text"
                ' falls to the generic branch, which excludes it.
                For Each ks As String In Form1.InhaltComboBox(nameElement).Keys
                    If ks <> "" Then
                        zoListe = zoListe & "<option value='" & ks & "'>" & ks & "</option>"
                    End If
                Next
            ElseIf Form1.ZO_style.Contains(s) And s <> "Y" And s <> "Text" Then
                Form1.ListBox1.Items.Add("hier " & ZO_HTML(s) & " " & Form1.ElementStyle(nameElement).item(s))
                arrayStyle.Add(ZO_HTML(s), Form1.ElementStyle(nameElement).item(s))
            End If
        Next

        zoStyle = "position:absolute;"
        For Each S As String In arrayStyle.Keys
            If ZO_fix.Contains(S) Then
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & "px;"
            Else
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & ";"
            End If
        Next
        text = ""
        If Form1.ElementStyle(nameElement).item("JSB") <> "" And Form1.ElementStyle(nameElement).item("JST") <> "" Then
            text = Form1.ElementStyle(nameElement).item("JSB") & "=" & Chr(34) & Form1.ElementStyle(nameElement).item("JST") & Chr(34)

        End If
        Dim itemEndOne As String = ""
        ' Only the list content differs between the two branches. An empty list gets "<!--id-->"
        ' between the select tags.
        If zoListe = "" Then
            itemEndOne = itemEndOne & "<select name='" & zoElement("id") & "'" & _
                " id='" & zoElement("id") & "' " & text & _
                " style='" & zoStyle & "'>" & vbNewLine
            itemEndOne = itemEndOne & "<!--" & zoElement("id") & "-->"
            itemEndOne = itemEndOne & "</select>" & vbNewLine
        Else
            itemEndOne = itemEndOne & "<select name='" & zoElement("id") & "'" & _
                " id='" & zoElement("id") & "' " & text & _
                " style='" & zoStyle & "'>" & vbNewLine
            itemEndOne = itemEndOne & zoListe
            itemEndOne = itemEndOne & "</select>" & vbNewLine
        End If
        Return itemEndOne
    End Function
    ''' <summary>
    ''' Renders an image. Colors are only logged, and there is no font branch.
    ''' </summary>
    Function formPictureBox()
        Dim text As String
        Dim zoListe As String
        Dim zoElement As SortedList
        Dim zoStyle As String
        arrayStyle = New SortedList

        zoElement = Form1.ElementStyle(nameElement)

        For Each s As String In zoElement.Keys
            If s = "X" Then
                arrayStyle.Add("left", Form1.ObjZO(nameElement).location.X)
                arrayStyle.Add("top", Form1.ObjZO(nameElement).location.Y)
            ElseIf s = "BackColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).BackColor))
            ElseIf s = "ForeColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).ForeColor))
            ElseIf s = "Image" Then
                ' An empty ImageLocation falls back to a fixed default picture address.
                If Form1.ObjZO(nameElement).ImageLocation <> "" Then
                    zoListe = Form1.ObjZO(nameElement).ImageLocation
                Else
                    zoListe = "http://cms.example/neuePage/bilder/logo.gif"

                End If
            ElseIf Form1.ZO_style.Contains(s) And s <> "Y" Then
                Form1.ListBox1.Items.Add("hier " & ZO_HTML(s) & " " & Form1.ElementStyle(nameElement).item(s))
                arrayStyle.Add(ZO_HTML(s), Form1.ElementStyle(nameElement).item(s))
            End If
        Next

        zoStyle = "position:absolute;"
        For Each S As String In arrayStyle.Keys
            If ZO_fix.Contains(S) Then
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & "px;"
            Else
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & ";"
            End If
        Next
        text = ""
        If Form1.ElementStyle(nameElement).item("JSB") <> "" And Form1.ElementStyle(nameElement).item("JST") <> "" Then
            text = Form1.ElementStyle(nameElement).item("JSB") & "=" & Chr(34) & Form1.ElementStyle(nameElement).item("JST") & Chr(34)

        End If
        Dim itemEndOne As String = ""

        itemEndOne = itemEndOne & "<Image name='" & zoElement("id") & "'" & _
            " id='" & zoElement("id") & "' " & text & _
            " style='" & zoStyle & "'" & _
            " src='" & zoListe & "' />"
        Return itemEndOne
    End Function

    ''' <summary>
    ''' Renders a radio button wrapped in a positioned div. With no TextAlign branch, TextAlign goes
    ''' to the generic branch when it is listed in ZO_style.
    ''' </summary>
    Function formRadioButton()
        Dim text As String
        Dim zoElement As SortedList
        Dim zoStyle As String
        arrayStyle = New SortedList

        zoElement = Form1.ElementStyle(nameElement)

        For Each s As String In zoElement.Keys
            If s = "FontName" Then
                arrayStyle.Add("font-size", Convert.ToString(Form1.ObjZO(nameElement).Font.Size, Globalization.CultureInfo.InvariantCulture))
                arrayStyle.Add("font-family", Form1.ObjZO(nameElement).Font.Name)
                ' Style 1 is FontStyle.Bold alone. Bold plus italic is 3, so it adds no
                ' font-weight.
                If Form1.ObjZO(nameElement).Font.style = 1 Then arrayStyle.Add("font-weight", "bold")
            ElseIf s = "X" Then
                arrayStyle.Add("left", Form1.ObjZO(nameElement).location.X)
                arrayStyle.Add("top", Form1.ObjZO(nameElement).location.Y)
            ElseIf s = "BackColor" Then
                arrayStyle.Add(ZO_HTML(s), getHexColor(Form1.ObjZO(nameElement).BackColor))
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).BackColor))
            ElseIf s = "ForeColor" Then
                arrayStyle.Add(ZO_HTML(s), getHexColor(Form1.ObjZO(nameElement).ForeColor))
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).ForeColor))
            ElseIf Form1.ZO_style.Contains(s) And s <> "Y" Then
                Form1.ListBox1.Items.Add("hier " & ZO_HTML(s) & " " & Form1.ElementStyle(nameElement).item(s))
                arrayStyle.Add(ZO_HTML(s), Form1.ElementStyle(nameElement).item(s))
            End If
        Next

        zoStyle = "position:absolute;"
        For Each S As String In arrayStyle.Keys
            If ZO_fix.Contains(S) Then
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & "px;"
            Else
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & ";"
            End If
        Next
        text = ""
        If Form1.ElementStyle(nameElement).item("JSB") <> "" And Form1.ElementStyle(nameElement).item("JST") <> "" Then
            text = Form1.ElementStyle(nameElement).item("JSB") & "=" & Chr(34) & Form1.ElementStyle(nameElement).item("JST") & Chr(34)

        End If
        Dim itemEndOne As String = ""
        ' Boolean True converts to the string "True", and any other value renders the radio
        ' unchecked.
        If (Form1.ElementStyle(nameElement).item("Checked").ToString = "True") Then
            ' The name comes from Gruppe, so radios that share a Gruppe value form one group. The
            ' Text setting is written both as value and as the visible label after the input.
            itemEndOne = itemEndOne & "<div style='" & zoStyle & "'><input type='radio' name='" & zoElement("Gruppe") & "' id='" & zoElement("id") & "'  " & text & " value='" & zoElement("Text") & "' Checked/>" & zoElement("Text") & "</div>"
        Else
            itemEndOne = itemEndOne & "<div style='" & zoStyle & "'><input type='radio' name='" & zoElement("Gruppe") & "' id='" & zoElement("id") & "' " & text & " value='" & zoElement("Text") & "'/>" & zoElement("Text") & "</div>"
        End If
        Return itemEndOne
    End Function

    ''' <summary>
    ''' Renders a checkbox inside a positioned div. Colors are only written to the trace, not to the
    ''' style.
    ''' </summary>
    Function formCheckBox()
        Dim text As String
        Dim zoElement As SortedList
        Dim zoStyle As String
        arrayStyle = New SortedList

        zoElement = Form1.ElementStyle(nameElement)

        For Each s As String In zoElement.Keys
            If s = "FontName" Then
                arrayStyle.Add("font-size", Convert.ToString(Form1.ObjZO(nameElement).Font.Size, Globalization.CultureInfo.InvariantCulture))
                arrayStyle.Add("font-family", Form1.ObjZO(nameElement).Font.Name)
            ElseIf s = "X" Then
                arrayStyle.Add("left", Form1.ObjZO(nameElement).location.X)
                arrayStyle.Add("top", Form1.ObjZO(nameElement).location.Y)
            ElseIf s = "BackColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).BackColor))
            ElseIf s = "ForeColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).ForeColor))
            ElseIf Form1.ZO_style.Contains(s) And s <> "Y" Then
                Form1.ListBox1.Items.Add("hier " & ZO_HTML(s) & " " & Form1.ElementStyle(nameElement).item(s))
                arrayStyle.Add(ZO_HTML(s), Form1.ElementStyle(nameElement).item(s))
            End If
        Next

        zoStyle = "position:absolute;"
        For Each S As String In arrayStyle.Keys
            If ZO_fix.Contains(S) Then
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & "px;"
            Else
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & ";"
            End If
        Next
        text = ""
        If Form1.ElementStyle(nameElement).item("JSB") <> "" And Form1.ElementStyle(nameElement).item("JST") <> "" Then
            text = Form1.ElementStyle(nameElement).item("JSB") & "=" & Chr(34) & Form1.ElementStyle(nameElement).item("JST") & Chr(34)

        End If
        Dim itemEndOne As String = ""
        ' Same check as in formRadioButton, but the name is the element id, so every checkbox
        ' posts under its own name.
        If (Form1.ElementStyle(nameElement).item("Checked").ToString = "True") Then
            itemEndOne = itemEndOne & "<div style='" & zoStyle & "'><input type='checkbox' name='" & zoElement("id") & "' id='" & zoElement("id") & "' " & text & " value='" & zoElement("Text") & "' Checked='True'/>" & zoElement("Text") & "</div>"
        Else
            itemEndOne = itemEndOne & "<div style='" & zoStyle & "'><input type='checkbox' name='" & zoElement("id") & "' id='" & zoElement("id") & "' " & text & " value='" & zoElement("Text") & "' />" & zoElement("Text") & "</div>"
        End If

        Return itemEndOne
    End Function

    ''' <summary>
    ''' Renders a div that always carries onclick='aktion(this);' and shows the Text setting. Text
    ''' alignment is translated through ZO_TextAlign.
    ''' </summary>
    Function formRichTextBox()
        Dim text As String
        Dim zoElement As SortedList
        Dim zoStyle As String
        arrayStyle = New SortedList

        zoElement = Form1.ElementStyle(nameElement)

        For Each s As String In zoElement.Keys
            If s = "FontName" Then
                arrayStyle.Add("font-size", Convert.ToString(Form1.ObjZO(nameElement).Font.Size, Globalization.CultureInfo.InvariantCulture))
                arrayStyle.Add("font-family", Form1.ObjZO(nameElement).Font.Name)
            ElseIf s = "X" Then
                arrayStyle.Add("left", Form1.ObjZO(nameElement).location.X)
                arrayStyle.Add("top", Form1.ObjZO(nameElement).location.Y)
            ElseIf s = "BackColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).BackColor))
                arrayStyle.Add(ZO_HTML(s), getHexColor(Form1.ObjZO(nameElement).BackColor))
            ElseIf s = "ForeColor" Then
                Form1.ListBox1.Items.Add(ZO_HTML(s) & " " & getHexColor(Form1.ObjZO(nameElement).ForeColor))
                arrayStyle.Add(ZO_HTML(s), getHexColor(Form1.ObjZO(nameElement).ForeColor))
            ElseIf s = "TextAlign" Then
                ' The stored label is the key into the RichTextBox table, so "Block" becomes
                ' "justify".
                arrayStyle.Add(ZO_HTML(s), ZO_TextAlign("RichTextBox").item(zoElement(s)))
                Form1.ListBox1.Items.Add(s & "  " & zoElement(s) & " " & ZO_TextAlign("RichTextBox").item(zoElement(s)))
            ElseIf Form1.ZO_style.Contains(s) And s <> "Y" Then
                Form1.ListBox1.Items.Add("hier " & ZO_HTML(s) & " " & Form1.ElementStyle(nameElement).item(s))
                arrayStyle.Add(ZO_HTML(s), Form1.ElementStyle(nameElement).item(s))
            End If
        Next

        zoStyle = "position:absolute;"
        For Each S As String In arrayStyle.Keys
            If ZO_fix.Contains(S) Then
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & "px;"
            Else
                zoStyle = zoStyle & S & ":" & arrayStyle(S) & ";"
            End If
        Next
        text = ""
        If Form1.ElementStyle(nameElement).item("JSB") <> "" And Form1.ElementStyle(nameElement).item("JST") <> "" Then
            text = Form1.ElementStyle(nameElement).item("JSB") & "=" & Chr(34) & Form1.ElementStyle(nameElement).item("JST") & Chr(34)

        End If
        ' zoStyle always ends in ";", so appending overflow:hidden keeps the declaration list
        ' valid.
        Return "<div onclick='aktion(this);' name='" & zoElement("id") & "'" & _
            " id='" & zoElement("id") & "' " & text & _
            " style='" & zoStyle & "overflow:hidden;'>" & _
            zoElement("Text") & "</div>"
    End Function


    ''' <summary>
    ''' Hex of each channel, padded to two digits. R=10, G=255, B=0 gives "A", "FF" and "0", then
    ''' "#0AFF00". Alpha is dropped.
    ''' </summary>
    Private Function getHexColor(ByVal wertI As Color) As String
        Return "#" & get2(Hex(wertI.R)).ToString & get2(Hex(wertI.G)).ToString & get2(Hex(wertI.B)).ToString
    End Function

    ''' <summary>
    ''' Hex of a byte has one or two characters, so a single leading zero is enough.
    ''' </summary>
    Private Function get2(ByVal wertI)
        If wertI.length = 1 Then wertI = "0" & wertI
        Return wertI
    End Function


#Region "IDisposable Support"
    ''' <summary>
    ''' Becomes True after the first Dispose call, so later calls skip the inner block.
    ''' </summary>
    Private disposedValue As Boolean = False        ' Dient zur Erkennung redundanter Aufrufe.

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie oben Bereinigungscode in Dispose(ByVal disposing As Boolean) ein.
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this object after it has been disposed
        ' explicitly.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
