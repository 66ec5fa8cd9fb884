''' <summary>
''' Adds or removes the text currently typed in a combo box and keeps three places in step: that
''' combo box's items, a per-key SortedList in Form1.InhaltComboBox that maps each text to the time
''' it was added, and the items of Form1.ObjZO(nameV). Callers pass the combo box late bound as
''' Object, plus the key. hinzufuegen creates the key's SortedList on first use, while loeschen
''' expects it to exist already. Every outcome is reported through class_message_dialog.
''' </summary>
Public Class class_panel_combobox
    Implements IDisposable

    Private disposedValue As Boolean = False        ' To detect redundant calls

    Sub hinzufuegen(obj As Object, ByVal nameV As Object)

        Dim sPR As New SortedList

        ' The new SortedList is stored only when nameV is unseen. Otherwise it is discarded.
        If Not Form1.InhaltComboBox.Contains(nameV) Then
            Form1.InhaltComboBox.Add(nameV, sPR)
        End If

        ' Duplicates are judged by the stored SortedList, not by the combo box items.
        If Form1.InhaltComboBox.Item(nameV).Contains(obj.Text) Then
            Using d As New class_message_dialog
                d.achtung("Element ist bereits vorhanden.")
            End Using

        Else
            Form1.InhaltComboBox.Item(nameV).add(obj.Text, Now)
            obj.Items.add(obj.Text)
            Form1.ObjZO(nameV).items.add(obj.Text)
            Using d As New class_message_dialog
                d.info("Element '" & obj.Text & "' wurde erfolgreich hinzugefügt.")
            End Using
        End If

    End Sub

    Sub loeschen(obj As Object, ByVal nameV As Object)

        If obj.Text = "" Then
            Using d As New class_message_dialog
                d.achtung("Bitte Wählen Sie einen Eintrag oder schreiben Sie das Wort in das Feld.")
            End Using

        Else
            Dim i As Object = Form1.InhaltComboBox.Item(nameV).Contains(obj.Text)

            If i = False Then
                Using d As New class_message_dialog
                    d.achtung("Element '" & obj.Text & "' ist nicht vorhanden.")
                End Using

            Else
                ' Removal runs over the stored list, the ObjZO control and the combo box, in that
                ' order.
                Form1.InhaltComboBox.Item(nameV).remove(obj.Text)
                Form1.ObjZO(nameV).Items.remove(obj.Text)
                obj.Items.remove(obj.Text)
                Using d As New class_message_dialog
                    d.info("Element '" & obj.Text & "' wurde erfolgreich entfernt.")
                End Using
            End If
        End If

    End Sub

#Region "IDisposable Support"
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' do not change this code. Put Cleanup code within Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
