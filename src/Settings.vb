' Holds the program's settings as one shared Settings object and moves it to and from a single
' file, either as XML through XmlSerializer or in binary through BinaryFormatter. Callers reach
' the object through Instance, which builds a default-filled one on first use. Each Load method
' replaces that object with what the file holds, and each Save method writes the current one out.
' In memory, colours are Color values; in XML they travel as strings through paired Html
' properties. The binary path stores fields directly and reads back only the types SettingsBinder
' allows. FileMove can run before loading to bring a configuration file from an older folder into
' the current one.
Imports System
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.Windows.Forms

''' <summary>
''' Serializable lets BinaryFormatter write every instance field, including the private backing
''' fields. XmlSerializer instead goes through the public read-write properties and needs the
''' implicit parameterless constructor. A new setting therefore has to work in both forms: a
''' serializable field, and a public property with both Get and Set.
''' </summary>
<Serializable()> _
Public Class Settings

        '登録データ
        Public Property UserID() As String
                Get
                        Return Me._UserID
                End Get
                Set(ByVal Value As String)
                        Me._UserID = Value
                End Set
        End Property
        ''' <summary>
        ''' Each backing field carries its default as an initializer. XmlSerializer constructs a new
        ''' object before filling it, so an element missing from the file leaves that default in
        ''' place. BinaryFormatter does not run initializers; it restores the stored field values
        ''' instead.
        ''' </summary>
        Private _UserID As String = ""

        Public Property UserKey() As String
                Get
                        Return Me._UserKey
                End Get
                Set(ByVal Value As String)
                        Me._UserKey = Value
                End Set
        End Property
        Private _UserKey As String = ""

        Public Property ExpandedID() As String
                Get
                        Return Me._ExpandedID
                End Get
                Set(ByVal Value As String)
                        Me._ExpandedID = Value
                End Set
        End Property
        Private _ExpandedID As String = ""

        Public Property ExpandedKey() As String
                Get
                        Return Me._ExpandedKey
                End Get
                Set(ByVal Value As String)
                        Me._ExpandedKey = Value
                End Set
        End Property
        Private _ExpandedKey As String = ""

        Public Property ExpandedFlag() As Boolean
                Get
                        Return Me._ExpandedFlag
                End Get
                Set(ByVal Value As Boolean)
                        Me._ExpandedFlag = Value
                End Set
        End Property
        Private _ExpandedFlag As Boolean = False

        Public Property SharewareFlag() As Boolean
                Get
                        Return Me._SharewareFlag
                End Get
                Set(ByVal Value As Boolean)
                        Me._SharewareFlag = Value
                End Set
        End Property
        Private _SharewareFlag As Boolean = False

        Public Property SoftwareID() As Integer
                Get
                        Return Me._SoftwareID
                End Get
                Set(ByVal Value As Integer)
                        Me._SoftwareID = Value
                End Set
        End Property
        Private _SoftwareID As Integer = 44

        Public Property MajorVersionNo() As Integer
                Get
                        Return Me._MajorVersionNo
                End Get
                Set(ByVal Value As Integer)
                        Me._MajorVersionNo = Value
                End Set
        End Property
        ''' <summary>
        ''' Read from the running assembly's version when an object is constructed. A loaded file
        ''' overwrites it, so after loading it holds the value that was saved rather than the
        ''' running version.
        ''' </summary>
        Private _MajorVersionNo As Integer = My.Application.Info.Version.Major

        Public Property SoftwareString() As String
                Get
                        Return Me._SoftwareString
                End Get
                Set(ByVal Value As String)
                        Me._SoftwareString = Value
                End Set
        End Property
        Private _SoftwareString As String = "DS"

        Public Property URL() As String
                Get
                        Return Me._URL
                End Get
                Set(ByVal Value As String)
                        Me._URL = Value
                End Set
        End Property
        Private _URL As String = "http://sellanor-plus.net/"

        Public Property TrialTime() As Integer
                Get
                        Return Me._TrialTime
                End Get
                Set(ByVal Value As Integer)
                        Me._TrialTime = Value
                End Set
        End Property
        Private _TrialTime As Integer = 30

        Public Property FormWidth() As Integer
                Get
                        Return Me._FormWidth
                End Get
                Set(ByVal Value As Integer)
                        Me._FormWidth = Value
                End Set
        End Property
        Private _FormWidth As Integer = 261

        Public Property FormOpacity() As Integer
                Get
                        Return Me._FormOpacity
                End Get
                Set(ByVal Value As Integer)
                        Me._FormOpacity = Value
                End Set
        End Property
        Private _FormOpacity As Integer = 0

        Public Property BackupSpan() As Integer
                Get
                        Return Me._BackupSpan
                End Get
                Set(ByVal Value As Integer)
                        Me._BackupSpan = Value
                End Set
        End Property
        Private _BackupSpan As Integer = 3

        Public Property BackupDate() As Date
                Get
                        Return Me._BackupDate
                End Get
                Set(ByVal Value As Date)
                        Me._BackupDate = Value
                End Set
        End Property
        ''' <summary>
        ''' Now is evaluated at each construction, so a fresh default object carries its own
        ''' creation time, while a loaded one carries the saved time.
        ''' </summary>
        Private _BackupDate As Date = Now

        Public Property StartupFlag() As Boolean
                Get
                        Return Me._StartupFlag
                End Get
                Set(ByVal Value As Boolean)
                        Me._StartupFlag = Value
                End Set
        End Property
        Private _StartupFlag As Boolean = False

        Public Property InputMode() As Boolean
                Get
                        Return Me._InputMode
                End Get
                Set(ByVal Value As Boolean)
                        Me._InputMode = Value
                End Set
        End Property
        Private _InputMode As Boolean = True

        Public Property ToolbarDock() As Integer
                Get
                        Return Me._ToolbarDock
                End Get
                Set(ByVal Value As Integer)
                        Me._ToolbarDock = Value
                End Set
        End Property
        Private _ToolbarDock As Integer = 0

        <XmlIgnore()> _
        Public Property SelectionColor() As Color
                Get
                        Return Me._SelectionColor
                End Get
                Set(ByVal Value As Color)
                        Me._SelectionColor = Value
                End Set
        End Property
        Private _SelectionColor As Color = Color.Aquamarine
        ''' <summary>
        ''' What XmlSerializer writes in place of SelectionColor, which it cannot write or read
        ''' itself: the colour's name, or #RRGGBB for an unnamed colour. The same goes for each
        ''' colour and colour array below.
        ''' </summary>
        Public Property SelectionColorHtml() As String
                Get
                        Return ColorTranslator.ToHtml(Me._SelectionColor)
                End Get
                Set(ByVal Value As String)
                        ' A string that FromHtml cannot parse makes it throw, and that aborts the
                        ' whole XML load rather than falling back to the default colour.
                        Me._SelectionColor = ColorTranslator.FromHtml(Value)
                End Set
        End Property

        Public Property AppPlace() As Integer
                Get
                        Return Me._AppPlace
                End Get
                Set(ByVal Value As Integer)
                        Me._AppPlace = Value
                End Set
        End Property
        Private _AppPlace As Integer = 0

        Public Property TopMost() As Boolean
                Get
                        Return Me._TopMost
                End Get
                Set(ByVal Value As Boolean)
                        Me._TopMost = Value
                End Set
        End Property
        Private _TopMost As Boolean = True

        Public Property AppHide() As Boolean
                Get
                        Return Me._AppHide
                End Get
                Set(ByVal Value As Boolean)
                        Me._AppHide = Value
                End Set
        End Property
        Private _AppHide As Boolean = True

        <XmlIgnore()> _
        Public Property HideColor() As Color
                Get
                        Return Me._HideColor
                End Get
                Set(ByVal Value As Color)
                        Me._HideColor = Value
                End Set
        End Property
        Private _HideColor As Color = Color.Yellow
        Public Property HideColorHtml() As String
                Get
                        Return ColorTranslator.ToHtml(Me._HideColor)
                End Get
                Set(ByVal Value As String)
                        Me._HideColor = ColorTranslator.FromHtml(Value)
                End Set
        End Property

        Public Property FormStickOut() As Integer
                Get
                        Return Me._FormStickOut
                End Get
                Set(ByVal Value As Integer)
                        Me._FormStickOut = Value
                End Set
        End Property
        Private _FormStickOut As Integer = 3

        Public Property JapaneseLunisolarColumnWidth() As Integer
                Get
                        Return Me._JapaneseLunisolarColumnWidth
                End Get
                Set(ByVal Value As Integer)
                        Me._JapaneseLunisolarColumnWidth = Value
                End Set
        End Property
        Private _JapaneseLunisolarColumnWidth As Integer = 50

        Public Property DateColumnWidth() As Integer
                Get
                        Return Me._DateColumnWidth
                End Get
                Set(ByVal Value As Integer)
                        Me._DateColumnWidth = Value
                End Set
        End Property
        Private _DateColumnWidth As Integer = 100

        Public Property TimeColumnWidth() As Integer
                Get
                        Return Me._TimeColumnWidth
                End Get
                Set(ByVal Value As Integer)
                        Me._TimeColumnWidth = Value
                End Set
        End Property
        Private _TimeColumnWidth As Integer = 100

        Public Property MemoFillWeight() As Integer
                Get
                        Return Me._MemoFillWeight
                End Get
                Set(ByVal Value As Integer)
                        Me._MemoFillWeight = Value
                End Set
        End Property
        Private _MemoFillWeight As Integer = 50

        Public Property ShowIdleTime() As Decimal
                Get
                        Return Me._ShowIdleTime
                End Get
                Set(ByVal Value As Decimal)
                        Me._ShowIdleTime = Value
                End Set
        End Property
        ''' <summary>
        ''' No initializer, so a new object starts at 0.
        ''' </summary>
        Private _ShowIdleTime As Decimal

        Public Property ShowWay() As Integer
                Get
                        Return Me._ShowWay
                End Get
                Set(ByVal Value As Integer)
                        Me._ShowWay = Value
                End Set
        End Property
        Private _ShowWay As Integer = 0

        Public Property AddStyle() As Integer
                Get
                        Return Me._AddStyle
                End Get
                Set(ByVal Value As Integer)
                        Me._AddStyle = Value
                End Set
        End Property
        Private _AddStyle As Integer = 1

        Public Property ShowDialog() As Boolean
                Get
                        Return Me._ShowDialog
                End Get
                Set(ByVal Value As Boolean)
                        Me._ShowDialog = Value
                End Set
        End Property
        Private _ShowDialog As Boolean = False

        <XmlIgnore()> _
        Public Property WeekdayColor() As Color()
                Get
                        ' Returns the backing array itself, so changing an element of the returned
                        ' array changes the setting directly.
                        Return Me._WeekdayColor
                End Get
                Set(ByVal Value As Color())
                        Me._WeekdayColor = Value
                End Set
        End Property
        ''' <summary>
        ''' Eight entries by default, so indexes 0 to 7 are valid until a load or assignment
        ''' replaces the array with one of another length.
        ''' </summary>
        Private _WeekdayColor As Color() = {Color.Red, Color.Black, Color.Black, Color.Black, Color.Black, Color.Black, Color.Blue, Color.Red}
        ''' <summary>
        ''' This indexed overload reads or writes one slot of the same backing array. An index
        ''' outside the array's current length throws IndexOutOfRangeException.
        ''' </summary>
        Public Property WeekdayColor(ByVal Index As Integer) As Color
                Get
                        Return Me._WeekdayColor(Index)
                End Get
                Set(ByVal Value As Color)
                        Me._WeekdayColor(Index) = Value
                End Set
        End Property
        Public Property WeekdayColorHtml() As String()
                Get
                        ' Builds a new string array on every call, so editing the returned array
                        ' changes nothing. Only assigning a whole array through the setter updates
                        ' the colours.
                        Return Array.ConvertAll(Me._WeekdayColor, AddressOf ColorTranslator.ToHtml)
                End Get
                Set(ByVal Value As String())
                        ' Replaces the backing array with one of the incoming length. A file
                        ' holding, say, five strings leaves only indexes 0 to 4 for the indexed
                        ' accessor.
                        Me._WeekdayColor = Array.ConvertAll(Value, AddressOf ColorTranslator.FromHtml)
                End Set
        End Property

        <XmlIgnore()> _
        Public Property JapaneseLunisolarColor() As Color()
                Get
                        Return Me._JapaneseLunisolarColor
                End Get
                Set(ByVal Value As Color())
                        Me._JapaneseLunisolarColor = Value
                End Set
        End Property
        ''' <summary>
        ''' Six entries by default, so indexes 0 to 5 are valid for the indexed accessor until the
        ''' array is replaced.
        ''' </summary>
        Private _JapaneseLunisolarColor As Color() = {Color.Red, Color.Black, Color.Black, Color.Black, Color.Black, Color.Black}
        Public Property JapaneseLunisolarColor(ByVal Index As Integer) As Color
                Get
                        Return Me._JapaneseLunisolarColor(Index)
                End Get
                Set(ByVal Value As Color)
                        Me._JapaneseLunisolarColor(Index) = Value
                End Set
        End Property
        Public Property JapaneseLunisolarColorHtml() As String()
                Get
                        Return Array.ConvertAll(Me._JapaneseLunisolarColor, AddressOf ColorTranslator.ToHtml)
                End Get
                Set(ByVal Value As String())
                        ' As with the other colour arrays, the saved string count decides the new
                        ' length, and every string must be parseable by FromHtml.
                        Me._JapaneseLunisolarColor = Array.ConvertAll(Value, AddressOf ColorTranslator.FromHtml)
                End Set
        End Property

        Public Property AlarmFileFlag() As Boolean
                Get
                        Return Me._AlarmFileFlag
                End Get
                Set(ByVal Value As Boolean)
                        Me._AlarmFileFlag = Value
                End Set
        End Property
        Private _AlarmFileFlag As Boolean = False

        Public Property AlarmFilePath() As String
                Get
                        Return Me._AlarmFilePath
                End Get
                Set(ByVal Value As String)
                        Me._AlarmFilePath = Value
                End Set
        End Property
        Private _AlarmFilePath As String = ""

        Public Property SplitterDistance1() As Integer
                Get
                        Return Me._SplitterDistance1
                End Get
                Set(ByVal Value As Integer)
                        Me._SplitterDistance1 = Value
                End Set
        End Property
        Private _SplitterDistance1 As Integer = 0

        Public Property SplitterDistance2() As Integer
                Get
                        Return Me._SplitterDistance2
                End Get
                Set(ByVal Value As Integer)
                        Me._SplitterDistance2 = Value
                End Set
        End Property
        Private _SplitterDistance2 As Integer = 0

        Public Property ViewTerm1() As Integer
                Get
                        Return Me._ViewTerm1
                End Get
                Set(ByVal Value As Integer)
                        Me._ViewTerm1 = Value
                End Set
        End Property
        Private _ViewTerm1 As Integer = 3

        Public Property ViewTerm2() As Integer
                Get
                        Return Me._ViewTerm2
                End Get
                Set(ByVal Value As Integer)
                        Me._ViewTerm2 = Value
                End Set
        End Property
        Private _ViewTerm2 As Integer = 1

        Public Property AutoSelect() As Boolean
                Get
                        Return Me._AutoSelect
                End Get
                Set(ByVal Value As Boolean)
                        Me._AutoSelect = Value
                End Set
        End Property
        Private _AutoSelect As Boolean = True

        Public Property MonthlyLine() As Boolean
                Get
                        Return Me._MonthlyLine
                End Get
                Set(ByVal Value As Boolean)
                        Me._MonthlyLine = Value
                End Set
        End Property
        Private _MonthlyLine As Boolean = True

        Public Property TimeScheduleVisible() As Boolean
                Get
                        Return Me._TimeScheduleVisible
                End Get
                Set(ByVal Value As Boolean)
                        Me._TimeScheduleVisible = Value
                End Set
        End Property
        Private _TimeScheduleVisible As Boolean = True

        Public Property ViewTime1() As Integer
                Get
                        Return Me._ViewTime1
                End Get
                Set(ByVal Value As Integer)
                        Me._ViewTime1 = Value
                End Set
        End Property
        Private _ViewTime1 As Integer = 0

        Public Property ViewTime2() As Integer
                Get
                        Return Me._ViewTime2
                End Get
                Set(ByVal Value As Integer)
                        Me._ViewTime2 = Value
                End Set
        End Property
        Private _ViewTime2 As Integer = 24

        Public Property ViewTimeIndex() As Integer
                Get
                        Return Me._ViewTimeIndex
                End Get
                Set(ByVal Value As Integer)
                        Me._ViewTimeIndex = Value
                End Set
        End Property
        Private _ViewTimeIndex As Integer = 0

        Public Property JapaneseLunisolarVisible() As Integer
                Get
                        Return Me._JapaneseLunisolarVisible
                End Get
                Set(ByVal Value As Integer)
                        Me._JapaneseLunisolarVisible = Value
                End Set
        End Property
        Private _JapaneseLunisolarVisible As Integer = 0

        Public Property TimeCheckVisible() As Boolean
                Get
                        Return Me._TimeCheckVisible
                End Get
                Set(ByVal Value As Boolean)
                        Me._TimeCheckVisible = Value
                End Set
        End Property
        Private _TimeCheckVisible As Boolean = True

        Public Property MemoVisible() As Boolean
                Get
                        Return Me._MemoVisible
                End Get
                Set(ByVal Value As Boolean)
                        Me._MemoVisible = Value
                End Set
        End Property
        Private _MemoVisible As Boolean = True

        Public Property MultiColumns() As Boolean
                Get
                        Return Me._MultiColumns
                End Get
                Set(ByVal Value As Boolean)
                        Me._MultiColumns = Value
                End Set
        End Property
        Private _MultiColumns As Boolean = False

        Public Property MemoRows() As Integer
                Get
                        Return Me._MemoRows
                End Get
                Set(ByVal Value As Integer)
                        Me._MemoRows = Value
                End Set
        End Property
        Private _MemoRows As Integer = 15

        Public Property DiaryVisible() As Boolean
                Get
                        Return Me._DiaryVisible
                End Get
                Set(ByVal Value As Boolean)
                        Me._DiaryVisible = Value
                End Set
        End Property
        Private _DiaryVisible As Boolean = False

        Public Property DiaryCheckVisible() As Boolean
                Get
                        Return Me._DiaryCheckVisible
                End Get
                Set(ByVal Value As Boolean)
                        Me._DiaryCheckVisible = Value
                End Set
        End Property
        Private _DiaryCheckVisible As Boolean = False

        Public Property StartupDayCount() As Boolean
                Get
                        Return Me._StartupDayCount
                End Get
                Set(ByVal Value As Boolean)
                        Me._StartupDayCount = Value
                End Set
        End Property
        Private _StartupDayCount As Boolean = False

        Public Property StartDate() As Date
                Get
                        Return Me._StartDate
                End Get
                Set(ByVal Value As Date)
                        Me._StartDate = Value
                End Set
        End Property
        Private _StartDate As Date = Now

        Public Property FrontText() As String
                Get
                        Return Me._FrontText
                End Get
                Set(ByVal Value As String)
                        Me._FrontText = Value
                End Set
        End Property
        Private _FrontText As String = ""

        Public Property BackText() As String
                Get
                        Return Me._BackText
                End Get
                Set(ByVal Value As String)
                        Me._BackText = Value
                End Set
        End Property
        Private _BackText As String = ""

        Public Property WindowTitle() As String
                Get
                        Return Me._WindowTitle
                End Get
                Set(ByVal Value As String)
                        Me._WindowTitle = Value
                End Set
        End Property
        ''' <summary>
        ''' Default comes from the DAYCOUNT_TITLE constant at construction time.
        ''' </summary>
        Private _WindowTitle As String = DAYCOUNT_TITLE

        Public Property WindowTitleFlag() As Boolean
                Get
                        Return Me._WindowTitleFlag
                End Get
                Set(ByVal Value As Boolean)
                        Me._WindowTitleFlag = Value
                End Set
        End Property
        Private _WindowTitleFlag As Boolean = False

        Public Property FirstDayCount() As Boolean
                Get
                        Return Me._FirstDayCount
                End Get
                Set(ByVal Value As Boolean)
                        Me._FirstDayCount = Value
                End Set
        End Property
        Private _FirstDayCount As Boolean = False

        Public Property MinusCount() As Boolean
                Get
                        Return Me._MinusCount
                End Get
                Set(ByVal Value As Boolean)
                        Me._MinusCount = Value
                End Set
        End Property
        Private _MinusCount As Boolean = False

        Public Property ViewStyle() As Integer
                Get
                        Return Me._ViewStyle
                End Get
                Set(ByVal Value As Integer)
                        Me._ViewStyle = Value
                End Set
        End Property
        Private _ViewStyle As Integer = 0

        <XmlIgnore()> _
        Public Property StringColor() As Color()
                Get
                        Return Me._StringColor
                End Get
                Set(ByVal Value As Color())
                        Me._StringColor = Value
                End Set
        End Property
        ''' <summary>
        ''' Eight entries by default, indexes 0 to 7.
        ''' </summary>
        Private _StringColor As Color() = {Color.Black, Color.Red, Color.Blue, Color.Green, Color.Yellow, Color.Purple, Color.Pink, Color.Orange}
        Public Property StringColor(ByVal Index As Integer) As Color
                Get
                        Return Me._StringColor(Index)
                End Get
                Set(ByVal Value As Color)
                        Me._StringColor(Index) = Value
                End Set
        End Property
        Public Property StringColorHtml() As String()
                Get
                        Return Array.ConvertAll(Me._StringColor, AddressOf ColorTranslator.ToHtml)
                End Get
                Set(ByVal Value As String())
                        ' Each string is turned back into a Color in order, so the position of
                        ' each entry in the file decides which slot it fills.
                        Me._StringColor = Array.ConvertAll(Value, AddressOf ColorTranslator.FromHtml)
                End Set
        End Property

        Public Property PrintTerm() As Integer
                Get
                        Return Me._PrintTerm
                End Get
                Set(ByVal Value As Integer)
                        Me._PrintTerm = Value
                End Set
        End Property
        Private _PrintTerm As Integer = 6

        Public Property PrintViewMonth() As Integer
                Get
                        Return Me._PrintViewMonth
                End Get
                Set(ByVal Value As Integer)
                        Me._PrintViewMonth = Value
                End Set
        End Property
        Private _PrintViewMonth As Integer = 6

        Public Property PrintKind() As Integer
                Get
                        Return Me._PrintKind
                End Get
                Set(ByVal Value As Integer)
                        Me._PrintKind = Value
                End Set
        End Property
        ''' <summary>
        ''' The PaperKind value is kept as its Integer, so the file holds a number and code that
        ''' uses it has to convert it back to PaperKind.
        ''' </summary>
        Private _PrintKind As Integer = System.Drawing.Printing.PaperKind.A4

        Public Property PrintLandscape() As Boolean
                Get
                        Return Me._PrintLandscape
                End Get
                Set(ByVal Value As Boolean)
                        Me._PrintLandscape = Value
                End Set
        End Property
        Private _PrintLandscape As Boolean = True

        Public Property PrintLeftMargin() As Integer
                Get
                        Return Me._PrintLeftMargin
                End Get
                Set(ByVal Value As Integer)
                        Me._PrintLeftMargin = Value
                End Set
        End Property
        Private _PrintLeftMargin As Integer = 40

        Public Property PrintRightMargin() As Integer
                Get
                        Return Me._PrintRightMargin
                End Get
                Set(ByVal Value As Integer)
                        Me._PrintRightMargin = Value
                End Set
        End Property
        Private _PrintRightMargin As Integer = 40

        Public Property PrintTopMargin() As Integer
                Get
                        Return Me._PrintTopMargin
                End Get
                Set(ByVal Value As Integer)
                        Me._PrintTopMargin = Value
                End Set
        End Property
        Private _PrintTopMargin As Integer = 40

        Public Property PrintBottomMargin() As Integer
                Get
                        Return Me._PrintBottomMargin
                End Get
                Set(ByVal Value As Integer)
                        Me._PrintBottomMargin = Value
                End Set
        End Property
        Private _PrintBottomMargin As Integer = 40

        Public Property TodoMode() As Boolean
                Get
                        Return Me._TodoMode
                End Get
                Set(ByVal Value As Boolean)
                        Me._TodoMode = Value
                End Set
        End Property
        Private _TodoMode As Boolean = True

        Public Property LimitColumnWidth() As Integer
                Get
                        Return Me._LimitColumnWidth
                End Get
                Set(ByVal Value As Integer)
                        Me._LimitColumnWidth = Value
                End Set
        End Property
        Private _LimitColumnWidth As Integer = 100

        Public Property ShowTarget() As Boolean
                Get
                        ' Any non-zero stored value reads as True and 0 reads as False. For
                        ' example, a stored 5 would still read True.
                        Return CBool(Me._ShowTarget)
                End Get
                Set(ByVal Value As Boolean)
                        ' In VB, CInt(True) is -1 and CInt(False) is 0, so the field only ever
                        ' receives -1 or 0 through this setter. The binary file stores this
                        ' Integer field, while XML stores the Boolean property.
                        Me._ShowTarget = CInt(Value)
                End Set
        End Property
        ''' <summary>
        ''' -1, so the default reads back as True through ShowTarget.
        ''' </summary>
        Private _ShowTarget As Integer = CInt(True)

        Public Property LimitDay() As Integer()
                Get
                        Return Me._LimitDay
                End Get
                Set(ByVal Value As Integer())
                        ' Stores the caller's array as is, so the caller and the settings share it
                        ' afterwards.
                        Me._LimitDay = Value
                End Set
        End Property
        ''' <summary>
        ''' Three entries by default, the same count as _LimitColor. Nothing here keeps the two
        ''' lengths equal after either is replaced. There is no XmlIgnore, so XML writes the
        ''' integers directly.
        ''' </summary>
        Private _LimitDay As Integer() = {0, 3, 7}
        Public Property LimitDay(ByVal Index As Integer) As Integer
                Get
                        Return Me._LimitDay(Index)
                End Get
                Set(ByVal Value As Integer)
                        Me._LimitDay(Index) = Value
                End Set
        End Property

        <XmlIgnore()> _
        Public Property LimitColor() As Color()
                Get
                        Return Me._LimitColor
                End Get
                Set(ByVal Value As Color())
                        Me._LimitColor = Value
                End Set
        End Property
        ''' <summary>
        ''' Three entries by default, indexes 0 to 2.
        ''' </summary>
        Private _LimitColor As Color() = {Color.Red, Color.Yellow, Color.GreenYellow}
        Public Property LimitColor(ByVal Index As Integer) As Color
                Get
                        Return Me._LimitColor(Index)
                End Get
                Set(ByVal Value As Color)
                        Me._LimitColor(Index) = Value
                End Set
        End Property
        Public Property LimitColorHtml() As String()
                Get
                        Return Array.ConvertAll(Me._LimitColor, AddressOf ColorTranslator.ToHtml)
                End Get
                Set(ByVal Value As String())
                        ' The saved string count sets the new length, independently of LimitDay.
                        Me._LimitColor = Array.ConvertAll(Value, AddressOf ColorTranslator.FromHtml)
                End Set
        End Property

        '使用中データ
        <NonSerialized()> _
        Private Shared _instance As Settings
        ''' <summary>
        ''' Callers share this one object. Both Load methods replace it through the setter, so code
        ''' still holding an earlier reference keeps the old object and will not see the loaded
        ''' values.
        ''' </summary>
        <XmlIgnore()> _
        Public Shared Property Instance() As Settings
                Get
                        '最初にアクセスされるときに生成
                        If _instance Is Nothing Then
                                ' A new object here has every field at its initializer default,
                                ' which is what the program runs with when no file has been
                                ' loaded.
                                _instance = New Settings
                        End If
                        Return _instance
                End Get
                Set(ByVal Value As Settings)
                        _instance = Value
                End Set
        End Property

    'XMLファイルから読み込みます。
    Public Shared Sub LoadFromXmlFile()
        Dim obj As Object
        ' Same path as the binary methods, so this only works on a file written by SaveToXmlFile.
        Dim strPath As String = GetSettingPath()
        ' FileMode.Open throws FileNotFoundException when no file exists yet, and Instance is left
        ' untouched.
        Using fs As New FileStream(strPath, FileMode.Open, FileAccess.Read)
            Dim xs As New XmlSerializer(GetType(Settings))
            ' Constructs a new Settings and sets each public read-write property it finds. The
            ' XmlIgnore colour properties are filled through their Html counterparts.
            obj = xs.Deserialize(fs)
        End Using
        ' Instance is assigned only after deserializing succeeds, so any exception above leaves
        ' the current settings in place.
        Instance = CType(obj, Settings)
    End Sub

    'XMLファイルに保存します。
    Public Shared Sub SaveToXmlFile()
        Dim fs As FileStream
        Dim strPath As String = GetSettingPath()
        ' FileMode.Create truncates an existing file or creates a new one, so the previous
        ' contents are gone as soon as the stream opens.
        fs = New FileStream(strPath, FileMode.Create, FileAccess.Write)
        Dim xs As New XmlSerializer(GetType(Settings))
        ' Reading Instance here builds a default object if none exists yet, so saving before any
        ' load writes the defaults.
        xs.Serialize(fs, Instance)
        ' Closing flushes the buffered XML to disk.
        fs.Close()
    End Sub

    'バイナリファイルから読み込みます。
    Public Shared Sub LoadFromBinaryFile()
        Dim bf As BinaryFormatter
        Dim obj As Object
        ' Shares the XML path, so an XML file at this location makes Deserialize throw instead of
        ' loading.
        Dim strPath As String = GetSettingPath()
        Using fs As New FileStream(strPath, FileMode.Open, FileAccess.Read)
            bf = New BinaryFormatter()
            ' Every type name the stream asks for goes through the binder. A type it does not
            ' accept throws SerializationException and stops the load.
            bf.Binder = New SettingsBinder()
            ' Fields are restored directly from the stream without running the constructor or
            ' field initializers. If this throws, Instance keeps its current object.
            obj = bf.Deserialize(fs)
        End Using
        Instance = CType(obj, Settings)
    End Sub

    'バイナリファイルに保存します。
    Public Shared Sub SaveToBinaryFile()
        Dim bf As BinaryFormatter
        Dim fs As FileStream
        Dim strPath As String = GetSettingPath()
        ' Truncates or creates the same file the XML methods use, replacing whatever format was
        ' there.
        fs = New FileStream(strPath, FileMode.Create, FileAccess.Write)
        bf = New BinaryFormatter()
        ' Writes the instance fields of the current object. The shared _instance field is not part
        ' of the object's state, so it is not written.
        bf.Serialize(fs, Instance)
        fs.Close()
    End Sub

    '構成ファイルのパスを返します。
    Public Shared Function GetSettingPath() As String
        ' Example: with a product name of X, the file is X.config inside the folder held by
        ' strDataPath.
        Return System.IO.Path.Combine(strDataPath, Application.ProductName & ".config")
    End Function

    '旧バージョン以下で作成された構成ファイルを使用する時のパスの移動メソッドです。
    Public Shared Sub FileMove()
        Dim strPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim strCombine As String = System.IO.Path.Combine(strPath, "SellaNor.")
        ' The older location is the ApplicationData folder, then a fixed subfolder, then a folder
        ' named after the product.
        Dim strCombine2 As String = System.IO.Path.Combine(strCombine, Application.ProductName)
        'ファイルを移動するか
        If System.IO.File.Exists(System.IO.Path.Combine(strCombine2, Application.ProductName & ".config")) Then
            ' The current file is deleted first because File.Move throws IOException when the
            ' destination already exists. File.Delete does not throw when there is no file to
            ' delete.
            System.IO.File.Delete(System.IO.Path.Combine(strDataPath, Application.ProductName & ".config"))
            ' After the move no copy stays in the old folder, so later calls find nothing there
            ' and do nothing.
            System.IO.File.Move(System.IO.Path.Combine(strCombine2, Application.ProductName & ".config"), System.IO.Path.Combine(strDataPath, Application.ProductName & ".config"))
        End If
    End Sub

    'バイナリ読込時に許可する型のみを返します。
    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Matches on the type name alone and ignores assemblyName, so a Settings saved by an
        ''' assembly of another name still binds to this class.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Select Case typeName
                ' Settings itself must be allowed, or the top-level object could never be read.
                Case GetType(Settings).FullName
                    Return GetType(Settings)
                ' The single Color fields and the Color arrays arrive under separate type names,
                ' so both need a case.
                Case GetType(Color).FullName
                    Return GetType(Color)
                Case GetType(Color()).FullName
                    Return GetType(Color())
            End Select
            ' Any other name throws with the rejected type name as the message. A new field of
            ' another class type would need a case added here, or binary loading fails.
            Throw New System.Runtime.Serialization.SerializationException(typeName)
        End Function
    End Class

End Class
