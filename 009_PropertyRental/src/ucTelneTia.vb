''' <summary>
''' A user control that shows one rental unit in text boxes, combo boxes and a check box, and writes
''' the user's edits back to that unit. On Load it fills the bed, bath and type combos with id/text
''' items, then SetData copies the unit's values into the controls while m_setting_data is set, so
''' that the change handlers' calls to CollectData return at once instead of writing half-loaded
''' values back. Each edit handler calls CollectData, which copies all the controls into the unit
''' and then calls its Updated method. OnPaint hides the designer labels and draws their captions
''' itself, together with the unit name and the location path found by GetPlaceName.
''' </summary>
Public Class ucTelneTia

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	''' <summary>
	''' The unit being shown and edited. CollectData does nothing while this is Nothing.
	''' </summary>
	Private m_unit As CUnitCollection.CUnit
	Private m_setting_data As Boolean = False
	''' <summary>
	''' Holds the "location/property" path from GetPlaceName, which OnPaint draws. It stays empty
	''' when no property lists the unit.
	''' </summary>
	Private m_location As String = ""

	Private Sub ucTelneTia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Load the combo boxes.

		Dim ci_beds, ci_baths, ci_types As CItemArray

		' SetData matches these ids against the unit's stored values, and CollectData stores them
		' back as strings. Id 9 covers nine or more beds.
		ci_beds = New CItemArray
		With ci_beds
			.Add(0, "Batch.")
			.Add(1, "1")
			.Add(2, "2")
			.Add(3, "3")
			.Add(4, "4")
			.Add(5, "5")
			.Add(6, "6")
			.Add(7, "7")
			.Add(8, "8")
			.Add(9, "9+")
		End With

		ci_baths = New CItemArray
		With ci_baths
			.Add(0, "0")
			.Add(1, "1")
			.Add(2, "2")
			.Add(3, "3")
			.Add(4, "4")
			.Add(5, "5")
		End With

		ci_types = New CItemArray
		With ci_types
			.Add(0, "Flat")
			.Add(1, "Apartment Building")
			.Add(2, "Condo")
			.Add(3, "House")
			.Add(4, "Vacation")
		End With

		' The combos hold the item objects themselves, so CollectData can cast SelectedItem back
		' to CItemObject to read its id.
		cmbBeds.Items.AddRange(ci_beds.GetArray)
		cmbBaths.Items.AddRange(ci_baths.GetArray)
		cmbType.Items.AddRange(ci_types.GetArray)

		' Set the data.

		SetData()

	End Sub
	Public Sub SetUnit(ByRef unit As CUnitCollection.CUnit)

		m_unit = unit
		SetData()

	End Sub
	Public Sub SetData()

		' Filling the controls below fires their change events. This flag makes CollectData skip
		' those events.
		m_setting_data = True
		' Populate the information from our data collection.

		lblName.Text = m_unit.name

		txtDescription.Text = m_unit.description
		lblLocation.Text = "Somewhere"
		txtPrice.Text = m_unit.price
		txtDeposit.Text = m_unit.rc_deposit
		txtAvailability.Text = m_unit.availability
		' The unit keeps these ids as strings, because CollectData stores them with CStr. CInt
		' turns a value such as "3" back into 3 before it reaches SetCombo.
		SetCombo(cmbBeds, CInt(m_unit.rc_beds))
		SetCombo(cmbBaths, CInt(m_unit.rc_baths))
		SetCombo(cmbType, CInt(m_unit.rc_type))
		txtArea.Text = m_unit.rc_square_footage
		chkActive.Checked = m_unit.rc_active
		' The location is kept in a field rather than put into lblLocation, because OnPaint hides
		' that label and draws this text in its place.
		m_location = GetPlaceName(m_unit.id)
		If txtPrice.Text = "" Then txtPrice.Text = m_unit.price
		Me.Refresh()

		m_setting_data = False

	End Sub
	''' <summary>
	''' Searches every location, then each property id it holds (resolved through g_properties),
	''' then each unit id of that property. The first match returns the two names joined by "/", so
	''' a unit found in property "Elm" under location "Downtown" gives "Downtown/Elm". It returns ""
	''' if the unit is not found.
	''' </summary>
	Private Function GetPlaceName(ByVal unit_id As Integer) As String

		' Finds which property contains this unit, and returns the
		' name of it's location concated with the name of the property.

		Dim p, u As Integer
		Dim location As CLocationCollection.CLocation
		Dim [property] As CPropertyCollection.CProperty
		Dim place_name As String

		place_name = ""

		For Each location In g_locations
			For Each p In location.properties
				[property] = g_properties.GetFromID(p)

				For Each u In [property].units
					If u = unit_id Then
						place_name = location.name & "/" & [property].name
						' Exit For leaves only the innermost loop. The checks that follow break
						' out of the two outer loops.
						Exit For
					End If
				Next

				If place_name <> "" Then Exit For
			Next

			If place_name <> "" Then Exit For
		Next

		Return place_name

	End Function
	Private Sub CollectData()

		' Takes the data from the controls and puts them into our objects.

		If m_unit Is Nothing Then Exit Sub
		If m_setting_data Then Exit Sub

		m_unit.price = txtPrice.Text
		m_unit.rc_deposit = txtDeposit.Text
		m_unit.availability = txtAvailability.Text
		m_unit.description = txtDescription.Text

		Dim ci_bath As CItemArray.CItemObject
		' SelectedItem is Nothing when the combo has no selection, so the matching unit field
		' keeps its old value.
		Dim ci_bed As CItemArray.CItemObject = CType(cmbBeds.SelectedItem, CItemArray.CItemObject)
		ci_bath = CType(cmbBaths.SelectedItem, CItemArray.CItemObject)
		Dim ci_type As CItemArray.CItemObject = CType(cmbType.SelectedItem, CItemArray.CItemObject)

		If ci_bed IsNot Nothing Then
			m_unit.rc_beds = CStr(ci_bed.id)
		End If

		If ci_bath IsNot Nothing Then
			m_unit.rc_baths = CStr(ci_bath.id)
		End If

		If ci_type IsNot Nothing Then
			m_unit.rc_type = CStr(ci_type.id)
		End If

		m_unit.rc_square_footage = txtArea.Text
		m_unit.rc_active = chkActive.Checked

		' Each keystroke or selection change copies every field and then calls Updated once.
		m_unit.Updated()

	End Sub
	Private Sub txtPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrice.TextChanged

		CollectData()

	End Sub
	Private Sub txtDeposit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeposit.TextChanged

		CollectData()

	End Sub
	Private Sub cmbBeds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBeds.SelectedIndexChanged

		CollectData()

	End Sub
	Private Sub cmbBaths_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBaths.SelectedIndexChanged

		CollectData()

	End Sub
	Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged

		CollectData()

	End Sub
	Private Sub txtArea_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArea.TextChanged

		CollectData()

	End Sub
	Private Sub chkActive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActive.CheckedChanged

		CollectData()

	End Sub
	Public Property unit() As CUnitCollection.CUnit
		Get
			Return m_unit
		End Get
		Set(ByVal value As CUnitCollection.CUnit)
			m_unit = value
			' Setting Nothing stores it but leaves the controls showing the previous unit.
			If m_unit Is Nothing Then Exit Property
			' Unlike SetUnit, this path runs the refresh between the unit's SuspendUpdate and
			' ResumeUpdate calls.
			m_unit.SuspendUpdate()
			SetData()
			m_unit.ResumeUpdate()
		End Set
	End Property
	Private Sub txtAvailability_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAvailability.TextChanged

		CollectData()

	End Sub

	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

		' The font and brushes are created on every paint and disposed of at the end of it.
		Dim fnt As New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
		Dim fore As Brush = New SolidBrush(Color.Black)
		Dim back As Brush = New SolidBrush(Color.LightGray)

		With e.Graphics

			' Each label is hidden and its position reused, so only the drawn text appears. The
			' name and the location are drawn without a shadow.
			lblName.Visible = False
			.DrawString(m_unit.name, fnt, fore, lblName.Left, lblName.Top)

			lblPrice.Visible = False
			' The gray copy is drawn one pixel down and right before the black copy, which leaves
			' a gray shadow behind each caption.
			.DrawString("Price", fnt, back, lblPrice.Left + 1, lblPrice.Top + 1)
			.DrawString("Price", fnt, fore, lblPrice.Left, lblPrice.Top)

			lblBeds.Visible = False
			.DrawString("Beds", fnt, back, lblBeds.Left + 1, lblBeds.Top + 1)
			.DrawString("Beds", fnt, fore, lblBeds.Left, lblBeds.Top)

			lblType.Visible = False
			.DrawString("Type", fnt, back, lblType.Left + 1, lblType.Top + 1)
			.DrawString("Type", fnt, fore, lblType.Left, lblType.Top)

			lblArea.Visible = False
			.DrawString("Sq. Feet", fnt, back, lblArea.Left + 1, lblArea.Top + 1)
			.DrawString("Sq. Feet", fnt, fore, lblArea.Left, lblArea.Top)

			lblDeposit.Visible = False
			.DrawString("Deposit", fnt, back, lblDeposit.Left + 1, lblDeposit.Top + 1)
			.DrawString("Deposit", fnt, fore, lblDeposit.Left, lblDeposit.Top)

			lblLocation.Visible = False
			.DrawString(m_location, fnt, fore, lblLocation.Left, lblLocation.Top)

			lblAvailability.Visible = False
			.DrawString("Availability", fnt, back, lblAvailability.Left + 1, lblAvailability.Top + 1)
			.DrawString("Availability", fnt, fore, lblAvailability.Left, lblAvailability.Top)


			lblBaths.Visible = False
			.DrawString("Baths", fnt, back, lblBaths.Left + 1, lblBaths.Top + 1)
			.DrawString("Baths", fnt, fore, lblBaths.Left, lblBaths.Top)


		End With
		fnt.Dispose()
		fore.Dispose()
		back.Dispose()

	End Sub


	Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged

		CollectData()

	End Sub
End Class
