''' <summary>
''' Holds one season's catch record for an area on top of cAreaData: catch quantities, sample
''' counts, free-text notes, unit codes and four per-class arrays. Each stored value has a typed
''' read/write property. Most also have a Report… or …Display read-only property that turns the
''' value into text, so callers set raw values and read formatted ones. Enumerated fields (season
''' type, canum type, effort unit) become short codes or names through Select Case, with a
''' placeholder string for any unlisted value. The four arrays share one class index, so a row
''' written at index k must be read back at k in all of them.
''' </summary>
Public Class cSeasonData
    Inherits cAreaData

    ''' <summary>
    ''' These six Double catch figures are the only fields that ContainsData tests, so a new catch
    ''' figure must also be added there if it should count as data.
    ''' </summary>
    Private mdblAreaMisreported As Double
    Private mdblOfficialCatch As Double
    Private mdblUnallocated As Double
    Private mdblDiscards As Double
    Private mdblSampledCatch As Double
    Private mdblWGCatch As Double

    ''' <summary>
    ''' SeasonNumber has no range check and ReportSeasonNumber prints whatever was stored.
    ''' </summary>
    Private mintSeasonNumber As Integer
    Private mintSamples As Integer

    Private mintMSamples As Integer
    Private mintASamples As Integer

    ''' <summary>
    ''' Four parallel arrays with indices 0 through 500, giving 501 slots each. Slot k in every
    ''' array belongs to the same class. Any index below 0 or above 500 passed to the indexed
    ''' properties throws IndexOutOfRangeException, and slots never written read as 0.
    ''' </summary>
    Private mdblNumber(0 To 500) As Double
    Private mdblAgeLength(0 To 500) As Double
    Private mdblLength(0 To 500) As Double
    Private mdblWeight(0 To 500) As Double

    ''' <summary>
    ''' Free-text notes may be Nothing, and the matching Report… properties turn Nothing into an
    ''' empty string.
    ''' </summary>
    Private mstrInfoFleet As String
    Private mstrInfoStockCoordinator As String
    Private mstrInfoGeneral As String

    Private mblnSampled As Boolean
    Private mSeasonType As SeasonType
    Private mCanumType As CanumType
    ''' <summary>
    ''' LastClass and PlusGroup use the value 999 as a marker, which the display and report
    ''' properties render as text instead of printing the number.
    ''' </summary>
    Private mintLastClass As Integer
    Private mintPlusGroup As Integer
    Private mstrAreaType As String
    Private mstrArea As String
    Private mstrCatchCategory As String
    Private mstrReportingCategory As String
    Private mstrUnitCaton As String
    Private mstrCatonSource As String
    Private mstrUnitMeanWgt As String
    Private mstrUnitCanum As String
    Private mstrUnitMeanLgt As String
    Private mstrSex As String
    Private mdblEffort As Double
    Private mUnitEffort As UnitEffort

    Property SeasonNumber() As Integer
        Get
            Return mintSeasonNumber
        End Get
        Set(ByVal Value As Integer)
            mintSeasonNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer and Double Report properties call ToString with no format, so output follows the
    ''' current culture. For example, OfficialCatch 1234.5 may come out as "1234,5" under a culture
    ''' that uses a comma decimal separator.
    ''' </summary>
    ReadOnly Property ReportSeasonNumber() As String
        Get
            Return mintSeasonNumber.ToString()
        End Get
    End Property

    Property LastClass() As Integer
        Get
            Return mintLastClass
        End Get
        Set(ByVal Value As Integer)
            mintLastClass = Value
        End Set
    End Property

   ReadOnly Property LastClassDisplay() As String
        Get
            ' The 999 marker shows as "<NA>" here, but as "-9" in ReportPlusGroup and "None" in
            ' PlusGroupDisplay, so each text form has to be changed separately.
            If mintLastClass = 999 Then
                Return "<NA>"
            Else
                Return mintLastClass.ToString()
            End If
        End Get
    End Property

   ReadOnly Property ReportPlusGroup() As String
        Get
            ' For example, PlusGroup 999 reports "-9" and PlusGroup 12 reports "12".
            If mintPlusGroup = 999 Then
                Return "-9"
            Else
                Return mintPlusGroup.ToString()
            End If
        End Get
    End Property

    Property PlusGroup() As Integer
        Get
            Return mintPlusGroup
        End Get
        Set(ByVal Value As Integer)
            mintPlusGroup = Value
        End Set
    End Property

    ReadOnly Property PlusGroupDisplay() As String
        Get
            If mintPlusGroup = 999 Then
                Return "None"
            Else
                Return mintPlusGroup.ToString()
            End If
        End Get
    End Property

    ReadOnly Property ReportOfficialCatch() As String
        Get
            Return mdblOfficialCatch.ToString()
        End Get
    End Property

    Property OfficialCatch() As Double
        Get
            Return mdblOfficialCatch
        End Get
        Set(ByVal Value As Double)
            mdblOfficialCatch = Value
        End Set
    End Property

    ''' <summary>
    ''' In this class, Sampled only affects CanumTypeDisplay.
    ''' </summary>
    Property Sampled() As Boolean
        Get
            Return mblnSampled
        End Get
        Set(ByVal Value As Boolean)
            mblnSampled = Value
        End Set
    End Property

    ReadOnly Property ReportAreaMisreported() As String
        Get
            Return mdblAreaMisreported.ToString()
        End Get
    End Property

    Property AreaMisreported() As Double
        Get
            Return mdblAreaMisreported
        End Get
        Set(ByVal Value As Double)
            mdblAreaMisreported = Value
        End Set
    End Property

    ReadOnly Property ReportUnallocated() As String
        Get
            Return mdblUnallocated.ToString()
        End Get
    End Property

    Property Unallocated() As Double
        Get
            Return mdblUnallocated
        End Get
        Set(ByVal Value As Double)
            mdblUnallocated = Value
        End Set
    End Property

    ReadOnly Property ReportDiscards() As String
        Get
            Return mdblDiscards.ToString()
        End Get
    End Property

    Property Discards() As Double
        Get
            Return mdblDiscards
        End Get
        Set(ByVal Value As Double)
            mdblDiscards = Value
        End Set
    End Property

    ReadOnly Property ReportSampledCatch() As String
        Get
            Return mdblSampledCatch.ToString()
        End Get
    End Property

    Property SampledCatch() As Double
        Get
            Return mdblSampledCatch
        End Get
        Set(ByVal Value As Double)
            mdblSampledCatch = Value
        End Set
    End Property

    ReadOnly Property ReportWGCatch() As String
        Get
            Return mdblWGCatch.ToString()
        End Get
    End Property

    Property WGCatch() As Double
        Get
            Return mdblWGCatch
        End Get
        Set(ByVal Value As Double)
            mdblWGCatch = Value
        End Set
    End Property

    ReadOnly Property ReportSamples() As String
        Get
            Return mintSamples.ToString()
        End Get
    End Property

    Property Samples() As Integer
        Get
            Return mintSamples
        End Get
        Set(ByVal Value As Integer)
            mintSamples = Value
        End Set
    End Property

    ReadOnly Property ReportMSamples() As String
        Get
            Return mintMSamples.ToString()
        End Get
    End Property

    Property MSamples() As Integer
        Get
            Return mintMSamples
        End Get
        Set(ByVal Value As Integer)
            mintMSamples = Value
        End Set
    End Property

    ReadOnly Property ReportASamples() As String
        Get
            Return mintASamples.ToString()
        End Get
    End Property

    Property ASamples() As Integer
        Get
            Return mintASamples
        End Get
        Set(ByVal Value As Integer)
            mintASamples = Value
        End Set
    End Property

    ''' <summary>
    ''' As the Default property, indexing the object directly (season(3)) returns Number(3) as text,
    ''' under the same 0 to 500 bounds.
    ''' </summary>
    Default ReadOnly Property ReportNumber(ByVal agelen As Integer) As String
        Get
            Return mdblNumber(agelen).ToString()
        End Get
    End Property

    ''' <summary>
    ''' Number, AgeLength, Length and Weight are written independently, so nothing keeps the four
    ''' arrays filled to the same index.
    ''' </summary>
    Property Number(ByVal agelen As Integer) As Double
        Get
            Return mdblNumber(agelen)
        End Get
        Set(ByVal Value As Double)
            mdblNumber(agelen) = Value
        End Set
    End Property

    ReadOnly Property ReportAgeLength(ByVal agelen As Integer) As String
        Get
            Return mdblAgeLength(agelen).ToString()
        End Get
    End Property

    Property AgeLength(ByVal agelen As Integer) As Double
        Get
            Return mdblAgeLength(agelen)
        End Get
        Set(ByVal Value As Double)
            mdblAgeLength(agelen) = Value
        End Set
    End Property

    ReadOnly Property ReportLength(ByVal agelen As Integer) As String
        Get
            Return mdblLength(agelen).ToString()
        End Get
    End Property

    Property Length(ByVal agelen As Integer) As Double
        Get
            Return mdblLength(agelen)
        End Get
        Set(ByVal Value As Double)
            mdblLength(agelen) = Value
        End Set
    End Property

    ReadOnly Property ReportWeight(ByVal agelen As Integer) As String
        Get
            Return mdblWeight(agelen).ToString()
        End Get
    End Property

    Property Weight(ByVal agelen As Integer) As Double
        Get
            Return mdblWeight(agelen)
        End Get
        Set(ByVal Value As Double)
            mdblWeight(agelen) = Value
        End Set
    End Property

    ReadOnly Property ReportInfoStockCoordinator() As String
        Get
            ' Starting from an empty string means a Nothing note yields "" rather than an
            ' exception.
            Dim tmp As String = ""

            If Not IsNothing(mstrInfoStockCoordinator) Then
                ' Commas, semicolons and colons each become a space, so the returned text contains
                ' none of them, e.g. "a,b;c:d" becomes "a b c d". The stored value is left
                ' unchanged.
                tmp = mstrInfoStockCoordinator.Replace(",", " ")
                tmp = tmp.Replace(";", " ")
                tmp = tmp.Replace(":", " ")
            End If

            Return tmp

        End Get
    End Property

    Property InfoStockCoordinator() As String
        Get
            Return mstrInfoStockCoordinator
        End Get
        Set(ByVal Value As String)
            mstrInfoStockCoordinator = Value
        End Set
    End Property

    ''' <summary>
    ''' Same cleaning as ReportInfoStockCoordinator, applied to the general note.
    ''' </summary>
    ReadOnly Property ReportInfoGeneral() As String
        Get
            Dim tmp As String = ""

            If Not IsNothing(mstrInfoGeneral) Then
                tmp = mstrInfoGeneral.Replace(",", " ")
                tmp = tmp.Replace(";", " ")
                tmp = tmp.Replace(":", " ")
            End If

            Return tmp

        End Get
    End Property

    Property InfoGeneral() As String
        Get
            Return mstrInfoGeneral
        End Get
        Set(ByVal Value As String)
            mstrInfoGeneral = Value
        End Set
    End Property

    ''' <summary>
    ''' Same cleaning as ReportInfoStockCoordinator, applied to the fleet note.
    ''' </summary>
    ReadOnly Property ReportInfoFleet() As String
        Get
            Dim tmp As String = ""

            If Not IsNothing(mstrInfoFleet) Then
                tmp = mstrInfoFleet.Replace(",", " ")
                tmp = tmp.Replace(";", " ")
                tmp = tmp.Replace(":", " ")
            End If

            Return tmp

        End Get
    End Property

    Property InfoFleet() As String
        Get
            Return mstrInfoFleet
        End Get
        Set(ByVal Value As String)
            mstrInfoFleet = Value
        End Set
    End Property

    Property SeasonType() As SeasonType
        Get
            Return mSeasonType
        End Get
        Set(ByVal Value As SeasonType)
            mSeasonType = Value
        End Set
    End Property

    ReadOnly Property SeasonTypeAbbrev() As String
        Get
            ' Case Else catches any SeasonType value outside the three listed, including an
            ' undefined integer cast to the enum, and returns "X" instead of throwing.
            Select Case mSeasonType
                Case SeasonType.Month
                    Return "M"
                Case SeasonType.Quarter
                    Return "Q"
                Case SeasonType.Year
                    Return "Y"
                Case Else
                    Return "X"
            End Select
        End Get
    End Property

    ReadOnly Property SeasonTypeName() As String
        Get
            ' Mirrors SeasonTypeAbbrev with full words, so both Select blocks need a new case if a
            ' season type is added.
            Select Case mSeasonType
                Case SeasonType.Month
                    Return "Month"
                Case SeasonType.Quarter
                    Return "Quarter"
                Case SeasonType.Year
                    Return "Year"
                Case Else
                    Return "XUnknownSeasonTypeX"
            End Select
        End Get
    End Property

    Property AreaType() As String
        Get
            Return mstrAreaType
        End Get
        Set(ByVal Value As String)
            mstrAreaType = Value
        End Set
    End Property

    Property Area() As String
        Get
            Return mstrArea
        End Get
        Set(ByVal Value As String)
            mstrArea = Value
        End Set
    End Property

    Property CatchCategory() As String
        Get
            Return mstrCatchCategory
        End Get
        Set(ByVal Value As String)
            mstrCatchCategory = Value
        End Set
    End Property

    ReadOnly Property DisplayCatchCategory() As String
        Get
            ' Only the exact codes "L", "D" and "C" expand. Any other value, such as "l" or
            ' Nothing, passes through unchanged.
            Select Case mstrCatchCategory
                Case "L"
                    Return "Landings"
                Case "D"
                    Return "Discards"
                Case "C"
                    Return "Catch"
                Case Else
                    Return mstrCatchCategory
            End Select
        End Get
    End Property

    Property ReportingCategory() As String
        Get
            Return mstrReportingCategory
        End Get
        Set(ByVal Value As String)
            mstrReportingCategory = Value
        End Set
    End Property

    Property UnitCaton() As String
        Get
            Return mstrUnitCaton
        End Get
        Set(ByVal Value As String)
            mstrUnitCaton = Value
        End Set
    End Property

    Property UnitMeanWgt() As String
        Get
            Return mstrUnitMeanWgt
        End Get
        Set(ByVal Value As String)
            mstrUnitMeanWgt = Value
        End Set
    End Property

    ReadOnly Property UnitMeanWgtDisplay() As String
        Get
            ' The exact string "na" is the not-applicable code here, as it is for UnitCanum,
            ' UnitMeanLgt and Sex. Any other value, Nothing included, is returned as stored.
            If mstrUnitMeanWgt = "na" Then
                Return "<NA>"
            Else
                Return mstrUnitMeanWgt
            End If
        End Get
    End Property

    Property UnitCanum() As String
        Get
            Return mstrUnitCanum
        End Get
        Set(ByVal Value As String)
            mstrUnitCanum = Value
        End Set
    End Property

    ReadOnly Property UnitCanumDisplay() As String
        Get
            If mstrUnitCanum = "na" Then
                Return "<NA>"
            Else
                Return mstrUnitCanum
            End If
        End Get
    End Property

    Property UnitMeanLgt() As String
        Get
            Return mstrUnitMeanLgt
        End Get
        Set(ByVal Value As String)
            mstrUnitMeanLgt = Value
        End Set
    End Property

    ReadOnly Property SexDisplay() As String
        Get
            If mstrSex = "na" Then
                Return "<NA>"
            Else
                Return mstrSex
            End If
        End Get
    End Property

    ReadOnly Property UnitMeanLgtDisplay() As String
        Get
            If mstrUnitMeanLgt = "na" Then
                Return "<NA>"
            Else
                Return mstrUnitMeanLgt
            End If
        End Get
    End Property

    Property Sex() As String
        Get
            Return mstrSex
        End Get
        Set(ByVal Value As String)
            mstrSex = Value
        End Set
    End Property

    Property CatonSource() As String
        Get
            Return mstrCatonSource
        End Get
        Set(ByVal Value As String)
            mstrCatonSource = Value
        End Set
    End Property

    Property CanumType() As CanumType
        Get
            Return mCanumType
        End Get
        Set(ByVal Value As CanumType)
            mCanumType = Value
        End Set
    End Property

    ReadOnly Property CanumTypeUnitName() As String
        Get
            ' Gives the unit suffix alone. Unlisted values get a placeholder string rather than an
            ' exception.
            Select Case mCanumType
                Case CanumType.AgeInWinterRings : Return "wr"
                Case CanumType.AgeInYears : Return "year"
                Case CanumType.LengthInCentimeters : Return "cm"
                Case CanumType.LengthInMillimeters : Return "mm"
                Case Else : Return "xxxCanumTypeUnitNamexxx"
            End Select
        End Get
    End Property

    ReadOnly Property CanumTypeName() As String
        Get
            ' Groups the four types into an age family and a length family, with one placeholder
            ' for anything else.
            Select Case mCanumType
                Case CanumType.AgeInYears, CanumType.AgeInWinterRings : Return "age"
                Case CanumType.LengthInMillimeters, CanumType.LengthInCentimeters : Return "lngt"
                Case Else : Return "xxxCanumTypeNamexxx"
            End Select
        End Get
    End Property

    ReadOnly Property CanumTypeDisplay() As String
        Get
            ' An unsampled season shows "<NA>" whatever its CanumType, so the type text only
            ' appears when Sampled is True.
            If mblnSampled = False Then
                Return "<NA>"
            End If

            Select Case mCanumType
                Case CanumType.AgeInWinterRings : Return "age/wr"
                Case CanumType.AgeInYears : Return "age/year"
                Case CanumType.LengthInCentimeters : Return "lngt/cm"
                Case CanumType.LengthInMillimeters : Return "lngt/mm"
                Case Else : Return "xxxCanumTypeDisplayxxx"
            End Select
        End Get
    End Property

    ReadOnly Property ReportUnitAgeOrLength() As String
        Get
            ' The "year" default means an unlisted CanumType reports "year" here, whereas
            ' CanumTypeUnitName returns a placeholder. That case is the only difference between
            ' the two.
            Dim tmp As String = "year"

            Select Case mCanumType
                Case CanumType.AgeInWinterRings : tmp = "wr"
                Case CanumType.AgeInYears : tmp = "year"
                Case CanumType.LengthInCentimeters : tmp = "cm"
                Case CanumType.LengthInMillimeters : tmp = "mm"
            End Select
            Return tmp

        End Get
    End Property

    ReadOnly Property ContainsData() As Boolean
        Get
            ' Or evaluates all six comparisons, and the result is True if any figure is nonzero,
            ' negatives and NaN included. Effort, sample counts and the per-class arrays are not
            ' consulted, so a season with only per-class numbers reports False.
            If mdblAreaMisreported <> 0 Or _
               mdblOfficialCatch <> 0 Or _
               mdblUnallocated <> 0 Or _
               mdblDiscards <> 0 Or _
               mdblSampledCatch <> 0 Or _
               mdblWGCatch <> 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Effort is not validated against UnitEffort, so a value can be stored while the unit is
    ''' NotApplicable.
    ''' </summary>
    Property Effort() As Double
        Get
            Return mdblEffort
        End Get
        Set(ByVal Value As Double)
            mdblEffort = Value
        End Set
    End Property

    ReadOnly Property ReportEffort() As String
        Get
            Return mdblEffort.ToString()
        End Get
    End Property

    Property UnitEffort() As UnitEffort
        Get
            Return mUnitEffort
        End Get
        Set(ByVal Value As UnitEffort)
            mUnitEffort = Value
        End Set
    End Property

    ReadOnly Property UnitEffortUnitName() As String
        Get
            ' NotApplicable maps to uppercase "NA", unlike the "na" input code and the "<NA>"
            ' display text used by other properties.
            Select Case mUnitEffort
                Case UnitEffort.KilosPerHour : Return "kh"
                Case UnitEffort.KiloWattDays : Return "kwd"
                Case UnitEffort.TonsPerHour : Return "th"
                Case UnitEffort.FishingDays : Return "fd"
                Case UnitEffort.HoursFished : Return "hf"
                Case UnitEffort.NotApplicable : Return "NA"
                Case Else : Return "xxxUnitEffortUnitNamexxx"
            End Select
        End Get
    End Property

End Class
