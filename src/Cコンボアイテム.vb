''' <summary>
''' Collects text and value pairs in an ArrayList and binds them to a ComboBox, which then shows
''' Text and returns Value through SelectedValue.
''' </summary>
Friend Class Cコンボアイテム

    Friend Sub コンボ設定(ByRef cboObj As ComboBox)
        With cboObj
            ' Binds the list as it stands; items added later do not appear, because ArrayList
            ' raises no change notifications.
            .DataSource = myItems
            .DisplayMember = "Text"
            .ValueMember = "Value"
        End With
    End Sub

    Friend Sub アイテム追加(ByVal objText As Object, ByVal objValue As Object)
        ' The text is stored through ToString, so an objText of Nothing throws here.
        myItems.Add(New stItem(objText.ToString, objValue))
    End Sub

    Friend Structure stItem

        Private mobjText As Object
        Private mobjValue As Object

        Friend Sub New(ByVal strText As String, ByVal objValue As Object)
            mobjText = strText
            mobjValue = objValue
        End Sub

        Public ReadOnly Property Text() As Object
            Get
                Return mobjText
            End Get
        End Property

        Public ReadOnly Property Value() As Object
            Get
                Return mobjValue
            End Get
        End Property

    End Structure

    Dim myItems As New ArrayList

End Class
