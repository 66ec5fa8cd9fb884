''' <summary>
''' Builds a SortedList of style keys for an element: the nine base keys, each set to 0, are sorted
''' by key, and the key "buttonText" is added only when the element name is exactly "xxl".
''' class_style_elemente hands its name to zusatzelemente, which takes its base list from
''' grundelemente.
''' </summary>
Public Class class_style_elemente
    Private nameElement As String
    Public Sub New(ByVal nameElementI As String)
        Me.nameElement = nameElementI
    End Sub

    Function alleElemente()
        Dim zusatzE As New zusatzelemente(Me.nameElement)
        Return zusatzE.getElemente()
    End Function
End Class


Public Class grundelemente
    ''' <summary>
    ''' SortedList.Add throws on a duplicate key, so getElemente succeeds only once per instance.
    ''' </summary>
    Public styleDerElemente As New SortedList

    Function getElemente() As SortedList
        styleDerElemente.Add("top", 0)
        styleDerElemente.Add("left", 0)
        styleDerElemente.Add("backcolor", 0)
        styleDerElemente.Add("forecolor", 0)
        styleDerElemente.Add("text", 0)
        styleDerElemente.Add("width", 0)
        styleDerElemente.Add("height", 0)
        styleDerElemente.Add("font", 0)
        styleDerElemente.Add("size", 0)

        Return styleDerElemente
    End Function

End Class

Public Class zusatzelemente
    Private nameElement As String
    Public Sub New(ByVal nameElementI As String)
        Me.nameElement = nameElementI
    End Sub

    Function getElemente() As SortedList
        Dim zusatzElemente As SortedList
        ' A new grundelemente on each call gives a fresh list, so repeated calls never add a key
        ' twice.
        Dim grund As New grundelemente

        zusatzElemente = grund.getElemente()
        If Me.nameElement = "xxl" Then
            zusatzElemente.Add("buttonText", "blbl")
        End If

        Return zusatzElemente
    End Function

End Class
