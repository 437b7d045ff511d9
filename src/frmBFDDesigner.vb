''' <summary>
''' A settings dialog that chooses which process properties appear on a block-flow block and
''' previews them. LoadFromProps, run on Load, copies the five text choices from CurrentProps into
''' the combo boxes. Changing cmbFirst, cmbSecond, cmbLeft or cmbRight rebuilds the preview labels
''' by reading the S-prefixed sample fields through reflection. cmbArrows separately rewrites five
''' fixed arrow captions. The preset buttons fill all five combos at once. Save writes the
''' selections back with SaveToProps before closing with OK, while Cancel closes without writing.
''' </summary>
Public Class frmBFDDesigner

    ' ====== ใส่ค่าที่อยากโชว์ตามใจชอบ ======
    Private SName As String = "Milk Seperate"
    ''' <summary>
    ''' These fields are found by reflection, not by direct use. A combo item maps to "S" plus the
    ''' item text with spaces removed, matched case-sensitively. For example, "Machine and Available
    ''' Hours" maps to SMachineandAvailableHours. Renaming a field or an item silently makes its
    ''' preview blank.
    ''' </summary>
    Private SOperation As String = "Centrifuging"
    Private SFreeText As String = "RPM = 6000"
    Private SEquipmentType As String = "Disc Bowl Separator"
    Private SEquipmentName As String = "Cream Separator"
    Private SEquipmentMake As String = "Alfa Laval"
    Private SLaborCrew As String = "👤 0.2"
    Private SEquipmentEnergy As String = "⚡ 5 kW"
    Private SEquipmentCost As String = "💰 $240K"
    Private SEquipmentMaintenance As String = "🛠️ $5000"
    Private SEquipmentFootprint As String = "1.5 m²"
    Private STemperatureIn As String = "50 °C"
    Private SPressure As String = "1.5 bar"
    Private SEquipmentThroughput As String = "9 t/hr"
    Private SPercentUtilization As String = "75%"
    Private SNumberofUnits As String = "x 3"
    Private STemperatureOut As String = "48 °C"
    Private SMachineandAvailableHours As String = "1200 of 1600 hours"

    ''' <summary>
    ''' This is the object exchanged with the caller. It is read on Load and written only by
    ''' SaveToProps.
    ''' </summary>
    Public Property CurrentProps As ProcessProps

    ' ===== Load form =====
    Private Sub frmBFDDesigner_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadFromProps()
    End Sub

#Region "Map form <-> ProcessProps"

    ''' <summary>
    ''' If no object was supplied, a new ProcessProps is created, so SaveToProps later has a target.
    ''' Each combo selects the stored text only when an equal item exists. Otherwise its selection
    ''' is cleared, so an unknown or empty stored value shows as no choice.
    ''' </summary>
    Public Sub LoadFromProps()
        If CurrentProps Is Nothing Then
            CurrentProps = New ProcessProps()
        End If

        ' First line
        If cmbFirst.Items.Contains(CurrentProps.BlockFirstLine) Then
            cmbFirst.SelectedItem = CurrentProps.BlockFirstLine
        Else
            cmbFirst.SelectedIndex = -1
        End If

        ' Second line
        If cmbSecond.Items.Contains(CurrentProps.BlockSecondLine) Then
            cmbSecond.SelectedItem = CurrentProps.BlockSecondLine
        Else
            cmbSecond.SelectedIndex = -1
        End If

        ' Left to image
        If cmbLeft.Items.Contains(CurrentProps.BlockLeftText) Then
            cmbLeft.SelectedItem = CurrentProps.BlockLeftText
        Else
            cmbLeft.SelectedIndex = -1
        End If

        ' Right to image
        If cmbRight.Items.Contains(CurrentProps.BlockRightText) Then
            cmbRight.SelectedItem = CurrentProps.BlockRightText
        Else
            cmbRight.SelectedIndex = -1
        End If

        ' Values on arrows
        If cmbArrows.Items.Contains(CurrentProps.BlockArrowText) Then
            cmbArrows.SelectedItem = CurrentProps.BlockArrowText
        Else
            cmbArrows.SelectedIndex = -1
        End If
    End Sub

    Public Sub SaveToProps()
        ' Appending "" turns a missing selection (Nothing from ?.) into an empty string, so an
        ' unselected combo is stored as "" rather than Nothing.
        If CurrentProps Is Nothing Then Exit Sub

        CurrentProps.BlockFirstLine = cmbFirst.SelectedItem?.ToString() & ""
        CurrentProps.BlockSecondLine = cmbSecond.SelectedItem?.ToString() & ""
        CurrentProps.BlockLeftText = cmbLeft.SelectedItem?.ToString() & ""
        CurrentProps.BlockRightText = cmbRight.SelectedItem?.ToString() & ""
        CurrentProps.BlockArrowText = cmbArrows.SelectedItem?.ToString() & ""
    End Sub

#End Region

#Region "Presets"

    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        ' Setting Text to an item's exact text selects that item and raises SelectedIndexChanged.
        ' This refreshes the arrow captions and preview labels the same way a manual pick does.
        cmbArrows.Text = "Both"
        cmbRight.Text = "Pressure"
        cmbLeft.Text = "Temperature Out"
        cmbFirst.Text = "Operation"
        cmbSecond.Text = "Equipment Name"
    End Sub

    Private Sub btnIndustrial_Click(sender As Object, e As EventArgs) Handles btnIndustrial.Click
        cmbArrows.Text = "Both"
        cmbRight.Text = "Number of Units"
        cmbLeft.Text = "Percent Utilization"
        cmbFirst.Text = "Name"
        cmbSecond.Text = "Machine and Available Hours"
    End Sub

    Private Sub btnScience_Click(sender As Object, e As EventArgs) Handles btnScience.Click
        cmbArrows.Text = "Percentage"
        cmbRight.Text = "Temperature In"
        cmbLeft.Text = "Temperature Out"
        cmbFirst.Text = "Name"
        cmbSecond.Text = "Free Text"
    End Sub

    Private Sub btnFinance_Click(sender As Object, e As EventArgs) Handles btnFinance.Click
        cmbArrows.Text = "Ton"
        cmbRight.Text = "Number of Units"
        cmbLeft.Text = "Labor Crew"
        cmbFirst.Text = "Name"
        ' The "+" in this item makes GetCombinedValues show two fields side by side. The result is
        ' "💰 $240K" and "🛠️ $5000" separated by three spaces.
        cmbSecond.Text = "Equipment Cost + Equipment Maintenance"
    End Sub

#End Region

#Region "OK / Cancel"

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        ' Selections are saved before the result is set, so a caller that sees OK reads updated
        ' CurrentProps. The Cancel path leaves CurrentProps as it was.
        SaveToProps()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

#End Region

#Region "Arrow Labels Logic"

    ''' <summary>
    ''' Each arrow caption starts from its stream name. Only "Percentage", "Ton" or "Both" appends
    ''' fixed figures, so any other value shows the bare name. For example, "Both" yields "Whole
    ''' Milk 10.0 ton (100%)". The figures are literals and are not taken from the S fields.
    ''' </summary>
    Private Sub cmbArrows_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbArrows.SelectedIndexChanged
        ' Whole Milk
        Dim s As String = "Whole Milk"
        If cmbArrows.SelectedItem = "Percentage" Then s &= " (100%)"
        If cmbArrows.SelectedItem = "Ton" Then s &= " 10.0 ton"
        If cmbArrows.SelectedItem = "Both" Then s &= " 10.0 ton (100%)"
        lblArrow1.Text = s

        ' Buffer
        s = "Buffer"
        If cmbArrows.SelectedItem = "Percentage" Then s &= " (0.1%)"
        If cmbArrows.SelectedItem = "Ton" Then s &= " 0.01 ton"
        If cmbArrows.SelectedItem = "Both" Then s &= " 0.01 ton (0.1%)"
        lblArrow2.Text = s

        ' Cream
        s = "Cream"
        If cmbArrows.SelectedItem = "Percentage" Then s &= " (3.8%)"
        If cmbArrows.SelectedItem = "Ton" Then s &= " 0.38 ton"
        If cmbArrows.SelectedItem = "Both" Then s &= " 0.38 ton (3.8%)"
        lblArrow3.Text = s

        ' Skim Milk
        s = "Skim Milk"
        If cmbArrows.SelectedItem = "Percentage" Then s &= " (96%)"
        If cmbArrows.SelectedItem = "Ton" Then s &= "  9.6 ton"
        If cmbArrows.SelectedItem = "Both" Then s &= "  9.6 ton (96%)"
        lblArrow4.Text = s

        ' Sediment
        s = "Sediment"
        If cmbArrows.SelectedItem = "Percentage" Then s &= " (0.3%)"
        If cmbArrows.SelectedItem = "Ton" Then s &= " 0.03 ton"
        If cmbArrows.SelectedItem = "Both" Then s &= " 0.03 ton (0.3%)"
        lblArrow5.Text = s
    End Sub

#End Region

#Region "Update Labels"

    Private Sub UpdateLabels()
        ' This resolves a display name to a field value. For example, "Temperature Out" becomes
        ' STemperatureOut and gives "48 °C". A name with no matching private instance field
        ' returns "".
        Dim getMemberValue As Func(Of String, String) = Function(name As String)
                                                            Dim fld = Me.GetType().GetField("S" & name.Replace(" ", ""), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                            If fld IsNot Nothing Then Return CStr(fld.GetValue(Me))
                                                            Return ""
                                                        End Function

        Dim choice As String

        choice = cmbFirst.SelectedItem?.ToString().Trim()
        ' This label calls the lookup directly, without GetCombinedValues. A "+" item chosen here
        ' therefore looks for a field name containing "+" and shows an empty label.
        lblFirst.Text = If(Not String.IsNullOrEmpty(choice), getMemberValue(choice), "")

        choice = cmbSecond.SelectedItem?.ToString().Trim()
        lblSecond.Text = GetCombinedValues(choice, getMemberValue)

        choice = cmbLeft.SelectedItem?.ToString().Trim()
        lblLeft.Text = GetCombinedValues(choice, getMemberValue)

        choice = cmbRight.SelectedItem?.ToString().Trim()
        lblRight.Text = GetCombinedValues(choice, getMemberValue)
    End Sub

    ''' <summary>
    ''' An empty or null choice gives "". Otherwise the choice is split on "+", each trimmed part is
    ''' looked up, and the results are joined with three spaces. Parts with no matching field
    ''' contribute "", which still leaves their spacing in place.
    ''' </summary>
    Private Function GetCombinedValues(choice As String, getValue As Func(Of String, String)) As String
        If String.IsNullOrEmpty(choice) Then Return ""
        If choice.Contains("+") Then
            Dim parts = choice.Split("+"c)
            Dim results As New List(Of String)
            For Each p In parts
                Dim trimmedName = p.Trim()
                results.Add(getValue(trimmedName))
            Next
            Return String.Join("   ", results)
        Else
            Return getValue(choice)
        End If
    End Function

    ''' <summary>
    ''' cmbArrows is not handled here. Its captions come from cmbArrows_SelectedIndexChanged, so
    ''' arrow changes never rebuild these labels.
    ''' </summary>
    Private Sub ComboBox_Changed(sender As Object, e As EventArgs) Handles cmbFirst.SelectedIndexChanged,
                                                                  cmbSecond.SelectedIndexChanged,
                                                                  cmbRight.SelectedIndexChanged,
                                                                  cmbLeft.SelectedIndexChanged
        UpdateLabels()
    End Sub

#End Region
End Class
