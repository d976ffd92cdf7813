''' <summary>
''' Holds the state of one drag operation: StartDrag records the item's id and type and clears the
''' success flag, DragSuccessful sets the flag, and DragComplete resets all three to their defaults
''' (0, NOT_SET, False).
''' </summary>
Public Class CDragDrop
	Public Enum DRAG_ITEM_TYPE
		NOT_SET
		ITEM
		MESSAGE
		USER
		ATTACHMENT
		TREE
	End Enum
	Private m_item_id As Integer
	Private m_item_type As DRAG_ITEM_TYPE
	Private m_successful As Boolean = False

	Public Function DragComplete()

		m_item_id = Nothing
		m_item_type = Nothing
		m_successful = Nothing

	End Function

	Public Function DragSuccessful()

		m_successful = True

	End Function

	Public Sub StartDrag(ByVal item_id As Integer, ByVal item_type As DRAG_ITEM_TYPE)

		m_item_id = item_id
		m_item_type = item_type
		m_successful = False

	End Sub

	ReadOnly Property item_id() As Integer
		Get
			Return m_item_id
		End Get
	End Property

	ReadOnly Property successful() As Boolean
		Get
			Return m_successful
		End Get
	End Property

	ReadOnly Property item_type() As DRAG_ITEM_TYPE
		Get
			Return m_item_type
		End Get
	End Property

End Class
