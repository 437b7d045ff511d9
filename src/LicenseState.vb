Friend Module LicenseState

    ' Set of feature codes (ST, AI, INV, IE, etc.) from the active license.
    Private _features As HashSet(Of String)

    ' Raw Features string from the active license.
    Public RawFeatures As String = ""

    ''' <summary>
    ''' Call this once after the license has been read and verified.
    ''' It builds the feature set from the LicenseRecord.Features string.
    ''' </summary>
    Public Sub InitializeFromRecord(record As LicenseManagerSimple.LicenseRecord)
        ' 1) Get the Features string from the record
        Dim featuresText As String = ""

        ' A null record takes the same route as blank Features and ends up with ST only.
        If record IsNot Nothing AndAlso
           Not String.IsNullOrWhiteSpace(record.Features) Then

            featuresText = record.Features.Trim()
        End If

        ' 2) Fallback if empty: treat as Standard-only (ST)
        If String.IsNullOrWhiteSpace(featuresText) Then
            featuresText = "ST"
        End If

        ' RawFeatures keeps the trimmed text or the ST fallback, not the split codes.
        RawFeatures = featuresText

        ' 3) Split on commas and store individual codes in a HashSet
        _features = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        ' For example, "ST, ai,,INV" gives ST, ai and INV; the set ignores case, so HasAI is True
        ' and duplicates collapse.
        Dim parts = featuresText.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
        For Each p In parts
            Dim code = p.Trim()
            If code <> "" Then
                _features.Add(code)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Core check: does this license have a specific feature code?
    ''' </summary>
    Public Function HasFeature(code As String) As Boolean
        ' Before InitializeFromRecord runs every check is False, ST included.
        If _features Is Nothing Then Return False
        Return _features.Contains(code)
    End Function

    ' Convenience flags used in the UI

    ''' <summary>
    ''' Standard functions (ST).
    ''' </summary>
    Public ReadOnly Property HasStandard As Boolean
        Get
            Return HasFeature("ST")
        End Get
    End Property

    ''' <summary>
    ''' AI add-on (AI).
    ''' </summary>
    Public ReadOnly Property HasAI As Boolean
        Get
            Return HasFeature("AI")
        End Get
    End Property

    ''' <summary>
    ''' Investor Relations add-on (INV).
    ''' </summary>
    Public ReadOnly Property HasInvestors As Boolean
        Get
            Return HasFeature("INV")
        End Get
    End Property

    ''' <summary>
    ''' Individual Entrepreneur add-on (IE).
    ''' </summary>
    Public ReadOnly Property HasIE As Boolean
        Get
            Return HasFeature("IE")
        End Get
    End Property

End Module
