''' <summary>
''' Holds a flat set of values grouped by property prefix (Bat_, Cell_, Dev_, Discharge_, Mess_,
''' Opt_) plus identification, program and timing settings, and hands them between other code
''' unchanged. Each public property is a direct get/set over one backing field, with no validation,
''' conversion, computation or change notification. No call order is required: unassigned numbers
''' read as 0, with_PreCharge as False, ArrListStufen as Nothing, and strings as Nothing or
''' String.Empty depending on their initializer. Several property names differ from their fields,
''' for example Mess_Voltage over _MessU, so writes from derived classes must be traced by field
''' name.
''' </summary>
Public Class ClassData
    ''' <summary>
    ''' _ID_GUID, _lang and _ProgString are Private, so derived classes reach them only through
    ''' their properties. All other fields are Protected and can be written directly, bypassing the
    ''' setters.
    ''' </summary>
    Private _ID_GUID As String
    Private _lang As String
    ''' <summary>
    ''' _NennU and _NennWh are Double but _NennC is Integer, so Bat_NennC keeps whole numbers only;
    ''' a fractional value converted with CInt is rounded with halves going to even, so 2.5 becomes
    ''' 2 and 3.5 becomes 4.
    ''' </summary>
    Protected _NennU As Double
    Protected _NennC As Integer
    Protected _NennWh As Double
    ''' <summary>
    ''' Int16 fields such as _chemSystem and _Cell_Seriell hold only -32768 to 32767; a caller
    ''' converting a larger Integer or Long with CShort gets an OverflowException, not a truncated
    ''' value.
    ''' </summary>
    Protected _chemSystem As Int16
    Protected _Cell_Seriell As Int16
    Protected _Cell_NennU As Double
    Protected _Cell_CutofU As Double
    Protected _Cell_ChargeU As Double
    ''' <summary>
    ''' Only the device name, serial, COM port, discharge start and end, and series strings start as
    ''' String.Empty; every other string starts as Nothing. Reading Opt_Projekt.Length before any
    ''' assignment therefore throws NullReferenceException, while Dev_Name.Length gives 0. The
    ''' setters accept Nothing, so the empty default lasts only until Nothing is assigned.
    ''' </summary>
    Protected _DevName As String = String.Empty
    Protected _DevSN As String = String.Empty
    Protected _DevOS As Integer = 0
    Protected _DevCom As String = String.Empty
    Protected _DevMaxVolt As Double
    Protected _DevMaxCurrent As Int16
    Protected _DevMaxWatt As Int16
    Protected _DischargeMaxCurrent As Int16
    ''' <summary>
    ''' _ArrList starts as Nothing, so reading ArrListStufen.Count before a list is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Protected _ArrList As ArrayList
    Protected _DischargeCurrent As Double
    Protected _DischargeTime As Long
    Protected _DischargeCutofU As Double
    ''' <summary>
    ''' Start and end times are kept as strings, not dates; this class neither parses nor compares
    ''' them, so whatever format the caller writes is read back exactly as written.
    ''' </summary>
    Protected _DischargeStartTime As String = String.Empty
    Protected _DischargeEndTime As String = String.Empty
    Protected _MessArt As Int16
    ''' <summary>
    ''' _Mess_Ri is Long, _MessRiDropU is Double, and _Mess_RiCurrent and _Mess_RiTime are Int16, so
    ''' the four Ri-named values have different ranges. None is derived from another here; a caller
    ''' that computes Ri must store the result itself.
    ''' </summary>
    Protected _Mess_Ri As Long
    Protected _MessRiDropU As Double
    Protected _Mess_RiCurrent As Int16
    Protected _MessStartU As Double
    Protected _Mess_RiTime As Int16
    Protected _MessU As Double
    Protected _MessC As Double
    Protected _Mess_Time As Long
    ''' <summary>
    ''' Capacity is Long and energy is Double, while their Prz companions are Int16. Neither Prz
    ''' value is computed from its absolute value here, so both must be set separately and can
    ''' disagree.
    ''' </summary>
    Protected _Mess_Capacity As Long
    Protected _Mess_CapacityPrz As Int16
    Protected _Mess_Energy As Double
    Protected _Mess_EnergyPrz As Int16
    Protected _Mess_AVGU As Double
    Protected _Mess_CutOffVoltage As Double
    Protected _Mess_EofOffVoltage As Double
    Protected _Mess_AVGC As Double
    Protected _Mess_API As Double
    Protected _Mess_CurrentRatio As Double
    ''' <summary>
    ''' The sector voltages and counts are separate fields, paired only by the index 1 to 4. Nothing
    ''' keeps a voltage and its count in step, so a caller updating one sector must write both.
    ''' </summary>
    Protected _Mess_Sektor1U As Double
    Protected _Mess_Sektor2U As Double
    Protected _Mess_Sektor3U As Double
    Protected _Mess_Sektor4U As Double
    Protected _Mess_Sektor1Count As Long
    Protected _Mess_Sektor2Count As Long
    Protected _Mess_Sektor3Count As Long
    Protected _Mess_Sektor4Count As Long
    Protected _Optional_Projekt As String
    Protected _Optional_ItemNo As String
    Protected _Optional_Akkubez As String
    Protected _Optional_Hersteller As String
    Protected _Optional_Kunde As String
    Protected _Optional_RefNr As String
    Protected _Optional_Tester As String
    Protected _Optional_Info As String
    Protected _Mess_Series As String = String.Empty
    Protected _Values As Long = 0
    Private _ProgString As String
    ''' <summary>
    ''' _RampeSec and _cutOffAfter are Int16, so Rampe_Sekunden and cutOffAfter_Minuten cannot
    ''' exceed 32767; _withPreCharge starts as False.
    ''' </summary>
    Protected _RampeSec As Int16
    Protected _withPreCharge As Boolean
    Protected _cutOffAfter As Int16
#Region "neü Öffentlich"
    ''' <summary>
    ''' A plain string: nothing here creates, formats or checks a GUID, so an instance that has not
    ''' been set returns Nothing.
    ''' </summary>
    Public Property ID_GUID() As String
        Get
            Return Me._ID_GUID
        End Get
        Set(ByVal value As String)
            Me._ID_GUID = value
        End Set
    End Property
    Public Property ID_Lang() As String
        Get
            Return Me._lang
        End Get
        Set(ByVal value As String)
            Me._lang = value
        End Set
    End Property
    Public Property Bat_NennU() As Double
        Get
            Return Me._NennU
        End Get
        Set(ByVal value As Double)
            Me._NennU = value
        End Set
    End Property
    Public Property Bat_NennC() As Integer
        Get
            Return Me._NennC
        End Get
        Set(ByVal value As Integer)
            Me._NennC = value
        End Set
    End Property
    Public Property Bat_NennWh() As Double
        Get
            Return Me._NennWh
        End Get
        Set(ByVal value As Double)
            Me._NennWh = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes _chemSystem as an Int16; this class defines no mapping for the values, so any number
    ''' in range is stored as given.
    ''' </summary>
    Public Property Bat_Chemistry() As Int16
        Get
            Return Me._chemSystem
        End Get
        Set(ByVal value As Int16)
            Me._chemSystem = value
        End Set
    End Property
    Public Property Cell_Seriell() As Int16
        Get
            Return Me._Cell_Seriell
        End Get
        Set(ByVal value As Int16)
            Me._Cell_Seriell = value
        End Set
    End Property
    Public Property Cell_NennU() As Double
        Get
            Return Me._Cell_NennU
        End Get
        Set(ByVal value As Double)
            Me._Cell_NennU = value
        End Set
    End Property
    ''' <summary>
    ''' Cell_CutOfU, Discharge_CutOfU and Mess_CutOffVoltage are three independent fields; setting
    ''' one never updates another.
    ''' </summary>
    Public Property Cell_CutOfU() As Double
        Get
            Return Me._Cell_CutofU
        End Get
        Set(ByVal value As Double)
            Me._Cell_CutofU = value
        End Set
    End Property
    Public Property Cell_ChargeU() As Double
        Get
            Return Me._Cell_ChargeU
        End Get
        Set(ByVal value As Double)
            Me._Cell_ChargeU = value
        End Set
    End Property
    Public Property Dev_Name() As String
        Get
            Return Me._DevName
        End Get
        Set(ByVal value As String)
            Me._DevName = value
        End Set
    End Property
    ''' <summary>
    ''' Dev_SerialNo, Dev_OSversion and Dev_ComPort read _DevSN, _DevOS and _DevCom.
    ''' </summary>
    Public Property Dev_SerialNo() As String
        Get
            Return Me._DevSN
        End Get
        Set(ByVal value As String)
            Me._DevSN = value
        End Set
    End Property
    Public Property Dev_OSversion() As Integer
        Get
            Return Me._DevOS
        End Get
        Set(ByVal value As Integer)
            Me._DevOS = value
        End Set
    End Property
    Public Property Dev_ComPort() As String
        Get
            Return Me._DevCom
        End Get
        Set(ByVal value As String)
            Me._DevCom = value
        End Set
    End Property
    Public Property Dev_MaxVolt() As Double
        Get
            Return Me._DevMaxVolt
        End Get
        Set(ByVal value As Double)
            Me._DevMaxVolt = value
        End Set
    End Property
    Public Property Dev_MaxCurrent() As Int16
        Get
            Return Me._DevMaxCurrent
        End Get
        Set(ByVal value As Int16)
            Me._DevMaxCurrent = value
        End Set
    End Property
    Public Property Dev_MaxWatt() As Int16
        Get
            Return Me._DevMaxWatt
        End Get
        Set(ByVal value As Int16)
            Me._DevMaxWatt = value
        End Set
    End Property
    Public Property Discharge_MaxCurrent() As Int16
        Get
            Return Me._DischargeMaxCurrent
        End Get
        Set(ByVal value As Int16)
            Me._DischargeMaxCurrent = value
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the caller's ArrayList itself and the getter returns that same reference,
    ''' so items added or removed through either side change what this instance holds.
    ''' </summary>
    Public Property ArrListStufen() As ArrayList
        Get
            Return Me._ArrList
        End Get
        Set(ByVal value As ArrayList)
            Me._ArrList = value
        End Set
    End Property
    Public Property Discharge_Current() As Double
        Get
            Return Me._DischargeCurrent
        End Get
        Set(ByVal value As Double)
            Me._DischargeCurrent = value
        End Set
    End Property
    Public Property Discharge_Time() As Long
        Get
            Return Me._DischargeTime
        End Get
        Set(ByVal value As Long)
            Me._DischargeTime = value
        End Set
    End Property
    Public Property Discharge_CutOfU() As Double
        Get
            Return Me._DischargeCutofU
        End Get
        Set(ByVal value As Double)
            Me._DischargeCutofU = value
        End Set
    End Property
    Public Property Discharge_StartTime() As String
        Get
            Return Me._DischargeStartTime
        End Get
        Set(ByVal value As String)
            Me._DischargeStartTime = value
        End Set
    End Property
    Public Property Discharge_EndTime() As String
        Get
            Return Me._DischargeEndTime
        End Get
        Set(ByVal value As String)
            Me._DischargeEndTime = value
        End Set
    End Property
    ''' <summary>
    ''' Stores an Int16 with no list of allowed values in this class; the meaning of each number is
    ''' left to the code that reads it.
    ''' </summary>
    Public Property Mess_Art() As Int16
        Get
            Return Me._MessArt
        End Get
        Set(ByVal value As Int16)
            Me._MessArt = value
        End Set
    End Property
    Public Property Mess_Ri() As Long
        Get
            Return Me._Mess_Ri
        End Get
        Set(ByVal value As Long)
            Me._Mess_Ri = value
        End Set
    End Property
    Public Property Mess_RiDropU() As Double
        Get
            Return Me._MessRiDropU
        End Get
        Set(ByVal value As Double)
            Me._MessRiDropU = value
        End Set
    End Property
    Public Property Mess_RiCurrent() As Int16
        Get
            Return Me._Mess_RiCurrent
        End Get
        Set(ByVal value As Int16)
            Me._Mess_RiCurrent = value
        End Set
    End Property
    ''' <summary>
    ''' Mess_StartU has its own field, separate from _MessU behind Mess_Voltage, so the starting
    ''' value is kept when the current voltage is updated.
    ''' </summary>
    Public Property Mess_StartU() As Double
        Get
            Return Me._MessStartU
        End Get
        Set(ByVal value As Double)
            Me._MessStartU = value
        End Set
    End Property
    Public Property Mess_RiTime() As Int16
        Get
            Return Me._Mess_RiTime
        End Get
        Set(ByVal value As Int16)
            Me._Mess_RiTime = value
        End Set
    End Property
    Public Property Mess_Voltage() As Double
        Get
            Return Me._MessU
        End Get
        Set(ByVal value As Double)
            Me._MessU = value
        End Set
    End Property
    Public Property Mess_Current() As Double
        Get
            Return Me._MessC
        End Get
        Set(ByVal value As Double)
            Me._MessC = value
        End Set
    End Property
    Public Property Mess_Time() As Long
        Get
            Return Me._Mess_Time
        End Get
        Set(ByVal value As Long)
            Me._Mess_Time = value
        End Set
    End Property
    Public Property Mess_Capacity() As Long
        Get
            Return Me._Mess_Capacity
        End Get
        Set(ByVal value As Long)
            Me._Mess_Capacity = value
        End Set
    End Property
    Public Property Mess_CapacityPrz() As Int16
        Get
            Return Me._Mess_CapacityPrz
        End Get
        Set(ByVal value As Int16)
            Me._Mess_CapacityPrz = value
        End Set
    End Property
    Public Property Mess_Energy() As Double
        Get
            Return Me._Mess_Energy
        End Get
        Set(ByVal value As Double)
            Me._Mess_Energy = value
        End Set
    End Property
    Public Property Mess_EnergyPrz() As Int16
        Get
            Return Me._Mess_EnergyPrz
        End Get
        Set(ByVal value As Int16)
            Me._Mess_EnergyPrz = value
        End Set
    End Property
    ''' <summary>
    ''' Averages are stored, not calculated; this class keeps no running sum, so Mess_AVGU and
    ''' Mess_AVGC hold only what a caller last assigned.
    ''' </summary>
    Public Property Mess_AVGU() As Double
        Get
            Return Me._Mess_AVGU
        End Get
        Set(ByVal value As Double)
            Me._Mess_AVGU = value
        End Set
    End Property
    Public Property Mess_CutOffVoltage() As Double
        Get
            Return Me._Mess_CutOffVoltage
        End Get
        Set(ByVal value As Double)
            Me._Mess_CutOffVoltage = value
        End Set
    End Property
    Public Property Mess_EofOffVoltage() As Double
        Get
            Return Me._Mess_EofOffVoltage
        End Get
        Set(ByVal value As Double)
            Me._Mess_EofOffVoltage = value
        End Set
    End Property
    Public Property Mess_AVGC() As Double
        Get
            Return Me._Mess_AVGC
        End Get
        Set(ByVal value As Double)
            Me._Mess_AVGC = value
        End Set
    End Property
    Public Property Mess_API() As Double
        Get
            Return Me._Mess_API
        End Get
        Set(ByVal value As Double)
            Me._Mess_API = value
        End Set
    End Property
    Public Property Mess_CurrentRatio() As Double
        Get
            Return Me._Mess_CurrentRatio
        End Get
        Set(ByVal value As Double)
            Me._Mess_CurrentRatio = value
        End Set
    End Property
    Public Property Mess_Sektor1U() As Double
        Get
            Return Me._Mess_Sektor1U
        End Get
        Set(ByVal value As Double)
            Me._Mess_Sektor1U = value
        End Set
    End Property
    Public Property Mess_Sektor2U() As Double
        Get
            Return Me._Mess_Sektor2U
        End Get
        Set(ByVal value As Double)
            Me._Mess_Sektor2U = value
        End Set
    End Property
    Public Property Mess_Sektor3U() As Double
        Get
            Return Me._Mess_Sektor3U
        End Get
        Set(ByVal value As Double)
            Me._Mess_Sektor3U = value
        End Set
    End Property
    Public Property Mess_Sektor4U() As Double
        Get
            Return Me._Mess_Sektor4U
        End Get
        Set(ByVal value As Double)
            Me._Mess_Sektor4U = value
        End Set
    End Property
    Public Property Mess_Sektor1Count() As Long
        Get
            Return Me._Mess_Sektor1Count
        End Get
        Set(ByVal value As Long)
            Me._Mess_Sektor1Count = value
        End Set
    End Property
    Public Property Mess_Sektor2Count() As Long
        Get
            Return Me._Mess_Sektor2Count
        End Get
        Set(ByVal value As Long)
            Me._Mess_Sektor2Count = value
        End Set
    End Property
    Public Property Mess_Sektor3Count() As Long
        Get
            Return Me._Mess_Sektor3Count
        End Get
        Set(ByVal value As Long)
            Me._Mess_Sektor3Count = value
        End Set
    End Property
    Public Property Mess_Sektor4Count() As Long
        Get
            Return Me._Mess_Sektor4Count
        End Get
        Set(ByVal value As Long)
            Me._Mess_Sektor4Count = value
        End Set
    End Property
    Public Property Opt_Projekt() As String
        Get
            Return Me._Optional_Projekt
        End Get
        Set(ByVal value As String)
            Me._Optional_Projekt = value
        End Set
    End Property
    ''' <summary>
    ''' Opt_ArtNr, Opt_AkkuName and Opt_Infos read _Optional_ItemNo, _Optional_Akkubez and
    ''' _Optional_Info; the property names differ from the fields.
    ''' </summary>
    Public Property Opt_ArtNr() As String
        Get
            Return Me._Optional_ItemNo
        End Get
        Set(ByVal value As String)
            Me._Optional_ItemNo = value
        End Set
    End Property
    Public Property Opt_AkkuName() As String
        Get
            Return Me._Optional_Akkubez
        End Get
        Set(ByVal value As String)
            Me._Optional_Akkubez = value
        End Set
    End Property
    Public Property Opt_Hersteller() As String
        Get
            Return Me._Optional_Hersteller
        End Get
        Set(ByVal value As String)
            Me._Optional_Hersteller = value
        End Set
    End Property
    Public Property Opt_Kunde() As String
        Get
            Return Me._Optional_Kunde
        End Get
        Set(ByVal value As String)
            Me._Optional_Kunde = value
        End Set
    End Property
    Public Property Opt_RefNr() As String
        Get
            Return Me._Optional_RefNr
        End Get
        Set(ByVal value As String)
            Me._Optional_RefNr = value
        End Set
    End Property
    Public Property Opt_Tester() As String
        Get
            Return Me._Optional_Tester
        End Get
        Set(ByVal value As String)
            Me._Optional_Tester = value
        End Set
    End Property
    Public Property Opt_Infos() As String
        Get
            Return Me._Optional_Info
        End Get
        Set(ByVal value As String)
            Me._Optional_Info = value
        End Set
    End Property
    ''' <summary>
    ''' A single string, not a collection; any structure inside it is defined by whatever code
    ''' writes and reads it.
    ''' </summary>
    Public Property Mess_Series() As String
        Get
            Return Me._Mess_Series
        End Get
        Set(ByVal value As String)
            Me._Mess_Series = value
        End Set
    End Property
    ''' <summary>
    ''' Values starts at 0 and is independent of Mess_Series; nothing here keeps the two in step.
    ''' </summary>
    Public Property Values() As Long
        Get
            Return Me._Values
        End Get
        Set(ByVal value As Long)
            Me._Values = value
        End Set
    End Property
    ''' <summary>
    ''' Wraps the Private _ProgString, so derived classes must use this property; it starts as
    ''' Nothing.
    ''' </summary>
    Public Property Prog_String() As String
        Get
            Return Me._ProgString
        End Get
        Set(ByVal value As String)
            Me._ProgString = value
        End Set
    End Property
    Public Property Rampe_Sekunden() As Int16
        Get
            Return Me._RampeSec
        End Get
        Set(ByVal value As Int16)
            Me._RampeSec = value
        End Set
    End Property
    Public Property with_PreCharge() As Boolean
        Get
            Return Me._withPreCharge
        End Get
        Set(ByVal value As Boolean)
            Me._withPreCharge = value
        End Set
    End Property
    Public Property cutOffAfter_Minuten() As Int16
        Get
            Return Me._cutOffAfter
        End Get
        Set(ByVal value As Int16)
            Me._cutOffAfter = value
        End Set
    End Property
#End Region

End Class
