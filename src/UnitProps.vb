' Holds the editable settings of one unit operation step, laid out for a property grid: attributes
' on each property set its category, label, help text and read-only state, and two properties also
' get a custom editor or type converter. A new instance starts with its display name equal to its
' operation name and with a given step number. After construction only Name and the step number
' announce changes through the INotifyPropertyChanged event. Every other property is a plain field
' store with no event and no range check. Material streams are kept as fixed name, percent and
' price slots: five inputs, three by-products, dry and wet waste, waste water, and the stream
' passed to the next unit.
Imports System.ComponentModel

''' <summary>
''' Bound views can refresh from the PropertyChanged event, but it fires only for Name and UnitStep.
''' Edits to costs, percentages, equipment or process fields have to be picked up by reading the
''' object again.
''' </summary>
Public Class UnitProps
    Implements ComponentModel.INotifyPropertyChanged


    ''' <summary>
    ''' _name starts as a copy of the operation name and can then change freely when the block is
    ''' renamed, while _operation keeps the value passed to the constructor.
    ''' </summary>
    Private _name As String
    ''' <summary>
    ''' Fields are written directly here, so no PropertyChanged is raised during construction. A
    ''' listener attached afterwards sees only later edits. For example, New("Mixing", 3) gives Name
    ''' and Operation both "Mixing" and UnitStep 3. Every other numeric field is 0 except
    ''' MaterialToNext_Percent at 100 and EquipmentThroughput at 1, and every other string is
    ''' Nothing.
    ''' </summary>
    Public Sub New(operationName As String, stepNumber As Integer)
        _operation = operationName
        _name = operationName
        _unitStep = stepNumber
    End Sub

    ''' <summary>
    ''' The "_Main" category groups Name, Operation, UnitStep, ImagePath and FreeText together in
    ''' the property grid.
    ''' </summary>
    <CategoryAttribute("_Main")>
    Public Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and "" as equal, so if the constructor received
            ' Nothing, setting Name to "" neither stores nor notifies. Only a real change is
            ' stored and announced, so a handler that writes the same name back does not trigger
            ' the event again.
            If _name <> value Then
                _name = value
                ' The string passed here must match the property name exactly, or bound controls
                ' will not know which value to reload.
                RaiseChanged("Name")
            End If
        End Set
    End Property

    Private _operation As String
    ''' <summary>
    ''' ReadOnlyAttribute only locks the value in the property grid. Code can still assign through
    ''' the setter, which stores the value without raising PropertyChanged.
    ''' </summary>
    <CategoryAttribute("_Main")>
    <ReadOnlyAttribute(True)>
    Public Property Operation As String
        Get
            Return _operation
        End Get
        Set(value As String)
            _operation = value
        End Set
    End Property

    ''' <summary>
    ''' _unitStep is written only by the constructor and by SetStep.
    ''' </summary>
    Private _unitStep As Integer

    ''' <summary>
    ''' Shown read-only in the grid. The setter body is empty, so assigning UnitStep from code
    ''' leaves the stored step as it was. Renumbering goes through SetStep, which also notifies
    ''' listeners.
    ''' </summary>
    <CategoryAttribute("_Main")>
    <ReadOnlyAttribute(True)>
    Public Property UnitStep As Integer
        Get
            Return _unitStep
        End Get
        Set(value As Integer)

        End Set
    End Property
    ''' <summary>
    ''' The path is stored exactly as typed, with no check that the file exists or is an image.
    ''' </summary>
    Private _ImagePath As String

    ''' <summary>
    ''' The Editor attribute tells the property grid to use ImagePathEditor as the UITypeEditor for
    ''' this field.
    ''' </summary>
    <CategoryAttribute("_Main")>
    <System.ComponentModel.Editor(GetType(ImagePathEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <DisplayName("Path to Block Image")>
    <Description("Enter the file path to the image that will be shown on block.")>
    Public Property ImagePath As String
        Get
            Return _ImagePath
        End Get
        Set(value As String)
            _ImagePath = value
        End Set
    End Property
    ''' <summary>
    ''' The text is kept as entered. Nothing in this class formats, trims or displays it.
    ''' </summary>
    Private _FreeText As String

    <CategoryAttribute("_Main")>
    <DisplayName("Text Description")>
    <Description("Text describe any property of this unit operation (e.g. 'T=50°C P=30 psi' or 'optional step'), this can be displayed near block (use Block Desiner for setup).")>
    Public Property FreeText As String
        Get
            Return _FreeText
        End Get
        Set(value As String)
            _FreeText = value
        End Set
    End Property

    ''' <summary>
    ''' Changes the step and raises UnitStep only when the number differs, so calling it with the
    ''' current step does nothing. For example, a unit at step 2 moved to 3 fires once, and a second
    ''' SetStep(3) fires nothing. No range check is made, so zero or negative steps are stored as
    ''' given.
    ''' </summary>
    Public Sub SetStep(stepNumber As Integer)
        If _unitStep <> stepNumber Then
            _unitStep = stepNumber
            RaiseChanged("UnitStep")
        End If
    End Sub
    ''' <summary>
    ''' Inputs are held as five fixed slots of name, percent and price rather than in a collection.
    ''' An unused slot keeps a Nothing name and zero values. None of these fifteen setters notify or
    ''' validate, so a negative percent or price is stored as given.
    ''' </summary>
    Private _Ingredient1_Name As String
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 1 name")>
    <Description("The name of the ingredent (e.g. Corn Syrup).")>
    Public Property Ingredient1_Name As String
        Get
            Return _Ingredient1_Name
        End Get
        Set(value As String)
            _Ingredient1_Name = value
        End Set
    End Property

    ''' <summary>
    ''' The value is a percent, as its label says, and it is stored without any upper or lower
    ''' limit.
    ''' </summary>
    Private _Ingredient1_Percent As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 1 percent")>
    <Description("The percentage of the ingredinet in the mass processes at this unit (total ingredients percentages does not have to be 100, as there is mass coming from previous unit operation).")>
    Public Property Ingredient1_Percent As Double
        Get
            Return _Ingredient1_Percent
        End Get
        Set(value As Double)
            _Ingredient1_Percent = value
        End Set
    End Property

    ''' <summary>
    ''' Price in USD per ton according to its label, kept independent of the percent above. Nothing
    ''' in this class multiplies the two together.
    ''' </summary>
    Private _Ingredient1_Cost As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 1 price ($/ton)")>
    <Description("The cost of the ingredent per ton (USD).")>
    Public Property Ingredient1_Cost As Double
        Get
            Return _Ingredient1_Cost
        End Get
        Set(value As Double)
            _Ingredient1_Cost = value
        End Set
    End Property

    ''' <summary>
    ''' Slots 2 to 5 repeat slot 1 field for field. A change to the attributes or setter of one slot
    ''' has to be copied to the others, or the grid will show the slots inconsistently.
    ''' </summary>
    Private _Ingredient2_Name As String
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 2 name")>
    <Description("The name of the ingredent (e.g. Corn Syrup).")>
    Public Property Ingredient2_Name As String
        Get
            Return _Ingredient2_Name
        End Get
        Set(value As String)
            _Ingredient2_Name = value
        End Set
    End Property

    Private _Ingredient2_Percent As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 2 percent")>
    <Description("The percentage of the ingredinet in the mass processes at this unit (total ingredients percentages does not have to be 100, as there is mass coming from previous unit operation).")>
    Public Property Ingredient2_Percent As Double
        Get
            Return _Ingredient2_Percent
        End Get
        Set(value As Double)
            _Ingredient2_Percent = value
        End Set
    End Property
    Private _Ingredient2_Cost As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 2 price ($/ton)")>
    <Description("The cost of the ingredent per ton (USD).")>
    Public Property Ingredient2_Cost As Double
        Get
            Return _Ingredient2_Cost
        End Get
        Set(value As Double)
            _Ingredient2_Cost = value
        End Set
    End Property

    ''' <summary>
    ''' Third input slot, with the same plain-store behavior as the first two.
    ''' </summary>
    Private _Ingredient3_Name As String
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 3 name")>
    <Description("The name of the ingredent (e.g. Corn Syrup).")>
    Public Property Ingredient3_Name As String
        Get
            Return _Ingredient3_Name
        End Get
        Set(value As String)
            _Ingredient3_Name = value
        End Set
    End Property

    Private _Ingredient3_Percent As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 3 percent")>
    <Description("The percentage of the ingredinet in the mass processes at this unit (total ingredients percentages does not have to be 100, as there is mass coming from previous unit operation).")>
    Public Property Ingredient3_Percent As Double
        Get
            Return _Ingredient3_Percent
        End Get
        Set(value As Double)
            _Ingredient3_Percent = value
        End Set
    End Property
    Private _Ingredient3_Cost As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 3 price ($/ton)")>
    <Description("The cost of the ingredent per ton (USD).")>
    Public Property Ingredient3_Cost As Double
        Get
            Return _Ingredient3_Cost
        End Get
        Set(value As Double)
            _Ingredient3_Cost = value
        End Set
    End Property


    ''' <summary>
    ''' Fourth input slot. As with every slot, the display name in its attributes carries the slot
    ''' number the user sees.
    ''' </summary>
    Private _Ingredient4_Name As String
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 4 name")>
    <Description("The name of the ingredent (e.g. Corn Syrup).")>
    Public Property Ingredient4_Name As String
        Get
            Return _Ingredient4_Name
        End Get
        Set(value As String)
            _Ingredient4_Name = value
        End Set
    End Property

    Private _Ingredient4_Percent As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 4 percent")>
    <Description("The percentage of the ingredinet in the mass processes at this unit (total ingredients percentages does not have to be 100, as there is mass coming from previous unit operation).")>
    Public Property Ingredient4_Percent As Double
        Get
            Return _Ingredient4_Percent
        End Get
        Set(value As Double)
            _Ingredient4_Percent = value
        End Set
    End Property

    Private _Ingredient4_Cost As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 4 price ($/ton)")>
    <Description("The cost of the ingredent per ton (USD).")>
    Public Property Ingredient4_Cost As Double
        Get
            Return _Ingredient4_Cost
        End Get
        Set(value As Double)
            _Ingredient4_Cost = value
        End Set
    End Property

    ''' <summary>
    ''' Fifth and last input slot. A sixth input would need another trio of fields and properties,
    ''' because inputs are not held in a list.
    ''' </summary>
    Private _Ingredient5_Name As String
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 5 name")>
    <Description("The name of the ingredent (e.g. Corn Syrup).")>
    Public Property Ingredient5_Name As String
        Get
            Return _Ingredient5_Name
        End Get
        Set(value As String)
            _Ingredient5_Name = value
        End Set
    End Property

    Private _Ingredient5_Percent As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 5 percent")>
    <Description("The percentage of the ingredinet in the mass processes at this unit (total ingredients percentages does not have to be 100, as there is mass coming from previous unit operation).")>
    Public Property Ingredient5_Percent As Double
        Get
            Return _Ingredient5_Percent
        End Get
        Set(value As Double)
            _Ingredient5_Percent = value
        End Set
    End Property
    Private _Ingredient5_Cost As Double
    <CategoryAttribute("Materials In")>
    <DisplayName("Material 5 price ($/ton)")>
    <Description("The cost of the ingredent per ton (USD).")>
    Public Property Ingredient5_Cost As Double
        Get
            Return _Ingredient5_Cost
        End Get
        Set(value As Double)
            _Ingredient5_Cost = value
        End Set
    End Property

    ''' <summary>
    ''' By-products are three slots, each pairing a share of the processed mass with a sale value
    ''' per ton. The value is a price received, whereas the waste streams below carry a cost paid.
    ''' </summary>
    Private _Product1_Name As String
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 1 name")>
    <Description("The name of the by-product that is created in this unit operation.")>
    Public Property Product1_Name As String
        Get
            Return _Product1_Name
        End Get
        Set(value As String)
            _Product1_Name = value
        End Set
    End Property

    ''' <summary>
    ''' This share counts toward the 100 percent total of all output streams, together with waste,
    ''' waste water and the mass sent to the next unit.
    ''' </summary>
    Private _Product1_Percent As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 1 percent ")>
    <Description("The percentages of material process in unit that is concidered a by-product.")>
    Public Property Product1_Percent As Double
        Get
            Return _Product1_Percent
        End Get
        Set(value As Double)
            _Product1_Percent = value
        End Set
    End Property

    ''' <summary>
    ''' Stored without a sign check, so a negative sale value is kept as entered.
    ''' </summary>
    Private _Product1_Value As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 1 value ($/ton)")>
    <Description("The sale value of the by-product.")>
    Public Property Product1_Value As Double
        Get
            Return _Product1_Value
        End Get
        Set(value As Double)
            _Product1_Value = value
        End Set
    End Property

    ''' <summary>
    ''' Second by-product slot, identical in behavior to the first.
    ''' </summary>
    Private _Product2_Name As String
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 2 name")>
    <Description("The name of the by-product that is created in this unit operation.")>
    Public Property Product2_Name As String
        Get
            Return _Product2_Name
        End Get
        Set(value As String)
            _Product2_Name = value
        End Set
    End Property

    Private _Product2_Percent As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 2 percent ")>
    <Description("The percentages of material process in unit that is concidered a by-product.")>
    Public Property Product2_Percent As Double
        Get
            Return _Product2_Percent
        End Get
        Set(value As Double)
            _Product2_Percent = value
        End Set
    End Property

    Private _Product2_Value As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 2 value ($/ton)")>
    <Description("The sale value of the by-product.")>
    Public Property Product2_Value As Double
        Get
            Return _Product2_Value
        End Get
        Set(value As Double)
            _Product2_Value = value
        End Set
    End Property

    ''' <summary>
    ''' Third and last by-product slot.
    ''' </summary>
    Private _Product3_Name As String
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 3 name")>
    <Description("The name of the by-product that is created in this unit operation.")>
    Public Property Product3_Name As String
        Get
            Return _Product3_Name
        End Get
        Set(value As String)
            _Product3_Name = value
        End Set
    End Property

    Private _Product3_Percent As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 3 percent ")>
    <Description("The percentages of material process in unit that is concidered a by-product.")>
    Public Property Product3_Percent As Double
        Get
            Return _Product3_Percent
        End Get
        Set(value As Double)
            _Product3_Percent = value
        End Set
    End Property

    Private _Product3_Value As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Byproduct 3 value ($/ton)")>
    <Description("The sale value of the by-product.")>
    Public Property Product3_Value As Double
        Get
            Return _Product3_Value
        End Get
        Set(value As Double)
            _Product3_Value = value
        End Set
    End Property

    ''' <summary>
    ''' Each waste stream pairs a share of processed mass with a cost per ton to treat or remove it.
    ''' Dry and wet waste are separate fixed slots, not entries in a list.
    ''' </summary>
    Private _WasteDry_Name As String
    <CategoryAttribute("Materials Out")>
    <DisplayName("Dry waste stream name")>
    <Description("The name of the dry waste stream (e.g. Candy Rejects Line).")>
    Public Property WasteDry_Name As String
        Get
            Return _WasteDry_Name
        End Get
        Set(value As String)
            _WasteDry_Name = value
        End Set
    End Property

    ''' <summary>
    ''' Another share in the output total that MaterialToNext_Percent has to balance.
    ''' </summary>
    Private _WasteDry_Percent As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Dry waste stream percent")>
    <Description("The percentages of material process in unit that is dry waste.")>
    Public Property WasteDry_Percent As Double
        Get
            Return _WasteDry_Percent
        End Get
        Set(value As Double)
            _WasteDry_Percent = value
        End Set
    End Property

    Private _WasteDry_Cost As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Dry waste treatment ($/ton)")>
    <Description("The cost of treating and removing 1 ton of the dry waste water line (e.g. payment for garbage collection service).")>
    Public Property WasteDry_Cost As Double
        Get
            Return _WasteDry_Cost
        End Get
        Set(value As Double)
            _WasteDry_Cost = value
        End Set
    End Property

    ''' <summary>
    ''' The wet waste slot mirrors the dry one, with its own name, share and treatment cost.
    ''' </summary>
    Private _WasteWet_Name As String
    <CategoryAttribute("Materials Out")>
    <DisplayName("Wet waste stream name")>
    <Description("The name of the wet waste  stream (e.g. Slurry Waste Line).")>
    Public Property WasteWet_Name As String
        Get
            Return _WasteWet_Name
        End Get
        Set(value As String)
            _WasteWet_Name = value
        End Set
    End Property

    Private _WasteWet_Percent As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Wet waste stream percent")>
    <Description("The percentages of material process in unit that is wet waste.")>
    Public Property WasteWet_Percent As Double
        Get
            Return _WasteWet_Percent
        End Get
        Set(value As Double)
            _WasteWet_Percent = value
        End Set
    End Property

    ''' <summary>
    ''' The label gives this cost in USD per ton of wet waste.
    ''' </summary>
    Private _WasteWet_Cost As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Wet waste treatment ($/ton)")>
    <Description("The cost of treating 1 ton of the wet waste (e.g. Pretreatment for Sugar Reduction in Stream).")>
    Public Property WasteWet_Cost As Double
        Get
            Return _WasteWet_Cost
        End Get
        Set(value As Double)
            _WasteWet_Cost = value
        End Set
    End Property
    ''' <summary>
    ''' Waste water is a third waste slot with the same name, percent and cost layout.
    ''' </summary>
    Private _WaterOut_Name As String
    <CategoryAttribute("Materials Out")>
    <DisplayName("Waste water name")>
    <Description("The name of the waste water stream (e.g. Cooling Water Waste Line).")>
    Public Property WaterOut_Name As String
        Get
            Return _WaterOut_Name
        End Get
        Set(value As String)
            _WaterOut_Name = value
        End Set
    End Property

    Private _WaterOut_Percent As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Waste water percent")>
    <Description("The percentages of material process in unit that is waste water.")>
    Public Property WaterOut_Percent As Double
        Get
            Return _WaterOut_Percent
        End Get
        Set(value As Double)
            _WaterOut_Percent = value
        End Set
    End Property


    ''' <summary>
    ''' Treatment cost per ton, stored without a range check like every other cost here.
    ''' </summary>
    Private _WaterOut_Cost As Double
    <CategoryAttribute("Materials Out")>
    <DisplayName("Waste water treatment $/ton")>
    <Description("The cost of treating 1 ton of the waste water line (e.g. payment for sewage service).")>
    Public Property WaterOut_Cost As Double
        Get
            Return _WaterOut_Cost
        End Get
        Set(value As Double)
            _WaterOut_Cost = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 100, so a fresh unit sends all its mass onward while every other output percent is
    ''' 0, and the outputs total 100. Nothing in this class enforces that total. With a by-product
    ''' at 10, dry waste at 5 and waste water at 5, this field has to be set to 80 by hand; leaving
    ''' it at 100 gives a sum of 120 that is stored without complaint.
    ''' </summary>
    Private _MaterialToNext_Percent As Double = 100

    <CategoryAttribute("Materials Out")>
    <DisplayName("Mass to next unit percent")>
    <Description("The mass flows into the next unit operation divided by total mass processed in the unit. Note that all output streams, including by-products, waste, and the material going to the next unit, must add up to 100%.")>
    Public Property MaterialToNext_Percent As Double
        Get
            Return _MaterialToNext_Percent
        End Get
        Set(value As Double)
            _MaterialToNext_Percent = value
        End Set
    End Property

    ''' <summary>
    ''' Name of the onward stream. It stays Nothing until set, even though the percent above starts
    ''' at 100.
    ''' </summary>
    Private _MaterialToNext_Name As String

    <CategoryAttribute("Materials Out")>
    <DisplayName("Mass to next unit Name")>
    <Description("The name of the stream flows from this block to the Next.")>
    Public Property MaterialToNext_Name As String
        Get
            Return _MaterialToNext_Name
        End Get
        Set(value As String)
            _MaterialToNext_Name = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a plain string. The setter accepts any string, whatever the type converter offers in
    ''' the grid.
    ''' </summary>
    Private _EquipmentType As String
    ''' <summary>
    ''' The TypeConverterAttribute makes the grid use Form1.EquipmentTypeConverter for this field.
    ''' </summary>
    <CategoryAttribute("Equipment")>
    <TypeConverterAttribute(GetType(Form1.EquipmentTypeConverter))>
    <DisplayName("Equipment Type")>
    <Description("Select equipment type for this unit operation, or choose Custom to enter your own.")>
    Public Property EquipmentType As String
        Get
            Return _EquipmentType
        End Get
        Set(value As String)
            _EquipmentType = value
        End Set
    End Property
    ''' <summary>
    ''' Make and model are free text with no link to the equipment type chosen above.
    ''' </summary>
    Private _EquipmentMake As String
    <CategoryAttribute("Equipment")>
    <DisplayName("Equipment Make")>
    <Description("Manufacturer of the equpment (e.g. Mettler Toledo).")>
    Public Property EquipmentMake As String
        Get
            Return _EquipmentMake
        End Get
        Set(value As String)
            _EquipmentMake = value
        End Set
    End Property

    Private _EquipmentModel As String
    <CategoryAttribute("Equipment")>
    <DisplayName("Equipment Model")>
    <Description("Model of the equpment (e.g. LA84E).")>
    Public Property EquipmentModel As String
        Get
            Return _EquipmentModel
        End Get
        Set(value As String)
            _EquipmentModel = value
        End Set
    End Property


    ''' <summary>
    ''' The label gives a one-off amount in dollars, unlike the yearly maintenance figure below. The
    ''' two need different treatment if they are ever combined.
    ''' </summary>
    Private _EquipmentCost As Double
    <CategoryAttribute("Equipment")>
    <DisplayName("Equipment Cost ($)")>
    <Description("The cost of the equipment. This should include installation cost and controls.")>
    Public Property EquipmentCost As Double
        Get
            Return _EquipmentCost
        End Get
        Set(value As Double)
            _EquipmentCost = value
        End Set
    End Property

    ''' <summary>
    ''' Maintenance is a yearly dollar amount per its label.
    ''' </summary>
    Private _EquipmentMaintenance As Double
    <CategoryAttribute("Equipment")>
    <DisplayName("Equipment Maintenance ($/year)")>
    <Description("Annual mainatinanace costs of the equipment.")>
    Public Property EquipmentMaintenance As Double
        Get
            Return _EquipmentMaintenance
        End Get
        Set(value As Double)
            _EquipmentMaintenance = value
        End Set
    End Property


    ''' <summary>
    ''' Holds power in kW per its label, not an amount of energy. Any energy total needs running
    ''' hours applied outside this class.
    ''' </summary>
    Private _EquipmentEnergy As Double
    <CategoryAttribute("Equipment")>
    <DisplayName("Equipment Power (kW)")>
    <Description("The energy requiurment of the equipment in kW. If equipment runs on natural gas of other source of energy, provide equivalent and account for energy price difference.")>
    Public Property EquipmentEnergy As Double
        Get
            Return _EquipmentEnergy
        End Get
        Set(value As Double)
            _EquipmentEnergy = value
        End Set
    End Property


    ''' <summary>
    ''' Floor area in square meters per its label, stored without a check for zero or negative
    ''' values.
    ''' </summary>
    Private _EquipmentFootprint As Double
    <CategoryAttribute("Equipment")>
    <DisplayName("Equipment Footprint (m²)")>
    <Description("The total plant floor space needed for the machine plus its supporting equipment, operator access, safety clearances, and utility connections.")>
    Public Property EquipmentFootprint As Double
        Get
            Return _EquipmentFootprint
        End Get
        Set(value As Double)
            _EquipmentFootprint = value
        End Set
    End Property

    ''' <summary>
    ''' Declared as Double so fractional crews such as 0.5 FTE can be stored. It is the only
    ''' property in the Labor category.
    ''' </summary>
    Private _LaborCrew As Double
    <CategoryAttribute("Labor")>
    <DisplayName("Running Crew (FTE)")>
    <Description("The size of the crew needed to run this unit operation (number of people, Full Time Equivalent).")>
    Public Property LaborCrew As Double
        Get
            Return _LaborCrew
        End Get
        Set(value As Double)
            _LaborCrew = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 1 ton per hour, where the other numeric fields default to 0. It is declared
    ''' after LaborCrew but still appears under Equipment, because the grid groups properties by
    ''' category rather than by declaration order.
    ''' </summary>
    Private _EquipmentThroughput As Double = 1
    <CategoryAttribute("Equipment")>
    <DisplayName("Unit Throughput (ton/hr)")>
    <Description("The production capacity of the equipment.")>
    Public Property EquipmentThroughput As Double
        Get
            Return _EquipmentThroughput
        End Get
        Set(value As Double)
            _EquipmentThroughput = value
        End Set
    End Property

    ''' <summary>
    ''' Process conditions are plain stores. The inlet and outlet temperatures are in degrees
    ''' Celsius, and nothing requires the outlet to be above or below the inlet.
    ''' </summary>
    Private _TemperatureIn As Double
    <CategoryAttribute("Process")>
    <DisplayName("Mass Temperature In (°C)")>
    <Description("The temperature of the mass coming in to the unit.")>
    Public Property TemperatureIn As Double
        Get
            Return _TemperatureIn
        End Get
        Set(value As Double)
            _TemperatureIn = value
        End Set
    End Property

    Private _TemperatureOut As Double
    <CategoryAttribute("Process")>
    <DisplayName("Mass Temperature Out (°C)")>
    <Description("The temperature of the mass coming out of the unit.")>
    Public Property TemperatureOut As Double
        Get
            Return _TemperatureOut
        End Get
        Set(value As Double)
            _TemperatureOut = value
        End Set
    End Property
    ''' <summary>
    ''' Absolute pressure in PSI per its description. Zero or negative values are stored as given.
    ''' </summary>
    Private _Pressure As Double
    <CategoryAttribute("Process")>
    <DisplayName("Pressure in unit (PSI)")>
    <Description("The absolute pressure indise the unit (e.g. 5 PSI for vaccume oven).")>
    Public Property Pressure As Double
        Get
            Return _Pressure
        End Get
        Set(value As Double)
            _Pressure = value
        End Set
    End Property

    ''' <summary>
    ''' The event required by INotifyPropertyChanged. This class raises it only through
    ''' RaiseChanged.
    ''' </summary>
    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler _
    Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises the event synchronously on the calling thread, with this object as sender and the
    ''' given name in the event arguments. When nobody has subscribed, RaiseEvent does nothing, so
    ''' callers need no null check. It is called only from the Name setter and SetStep.
    ''' </summary>
    Private Sub RaiseChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
