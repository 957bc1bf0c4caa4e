' Defines the serializable value types used by the belt calculation. Spec holds catalog data, with
' its forms in an integer-keyed dictionary of Form records and their limit and factor tables.
' InputData carries the user's entry values. BeltRecommend nests Conds entries, each holding an
' integer-keyed dictionary of Results. Layout, CalcLength, Adjustments and MoveInfo hold pulley
' geometry and belt-adjustment settings. Inside a Structure, Dim declares public fields. Copying
' one of these structures copies references to its List, Dictionary and array fields, so a copy
' shares those collections with the original.
Imports GarneLor

<Serializable()> _
Public Structure Spec
    Dim NameJp As String
    Dim NameEn As String
    ''' <summary>
    ''' Forms are looked up by integer key; a Spec copied by assignment still points at the same
    ''' dictionary.
    ''' </summary>
    Dim Forms As Dictionary(Of Integer, Form)
    Dim RotationRatio As List(Of Ratio)
End Structure

<Serializable()> _
Public Structure Form
    Dim Name As String
    Dim NominalDiff As Double
    Dim OutsideDiff As Double
    Dim StdLength As Double
    Dim BeltWeight As Double
    Dim MinPulley As Double
    Dim MinInnerIdlerPulley As Double
    Dim MinIdlerPulley As Double
    Dim MinRpm As Double
    Dim MaxRpm As Double
    Dim MaxLoad As Double
    ''' <summary>
    ''' Each limit is a pair of values held in a Limit record.
    ''' </summary>
    Dim MinLimit As Limit
    Dim MaxLimit As Limit
    Dim Kfact As Kfact
    Dim LengthCorrect As KCFact
    ''' <summary>
    ''' BeltList entries pair an inch value with a mm value.
    ''' </summary>
    Dim BeltList As List(Of BeltList)
    ''' <summary>
    ''' A list of KlFact records, each pairing a Length with a Value.
    ''' </summary>
    Dim LengthList As List(Of KlFact)
    Dim ValueY As Double
    Dim BeltSpeedLimit As Double
    Dim BasicPowerTable As List(Of BasicPowerTable)
End Structure


<Serializable()> _
Public Structure Limit
    Dim Limit1 As Double
    Dim Limit2 As Double
End Structure

<Serializable()> _
Public Structure BeltList
    Dim inch As Double
    Dim mm As Double
End Structure

<Serializable()> _
Public Structure KCFact
    ''' <summary>
    ''' Criteria is a string stored alongside separate Less and More values.
    ''' </summary>
    Dim Criteria As String
    Dim Less As Double
    Dim More As Double
End Structure

<Serializable()> _
Public Structure Kfact
    Dim K1 As Double
    Dim K2 As Double
    Dim K3 As Double
    Dim K4 As Double
    Dim K5 As Double
End Structure

<Serializable()> _
Public Structure KlFact
    Dim Length As Double
    Dim Value As Double
End Structure

<Serializable()> _
Public Structure BasicPowerTable
    ''' <summary>
    ''' Only an integer RpmLimit is held per entry.
    ''' </summary>
    Dim RpmLimit As Integer
End Structure

<Serializable()> _
Public Structure Ratio
    ''' <summary>
    ''' Spec.RotationRatio holds a list of these Border/Value pairs.
    ''' </summary>
    Dim Border As Double
    Dim Value As Double
End Structure

#Region "基本入力データ用"
<Serializable()> _
Public Structure InputData
    ''' <summary>
    ''' 地域ID(1:日本(標準), 2:日本(特定), 3:アメリカ(TB), 4:アメリカ(PB))
    ''' </summary>
    Dim AreaID As Integer
    ''' <summary>
    ''' 仕様ID(0:全仕様, 1:FLX, 2:HD-FF, 3:HD-F)
    ''' </summary>
    Dim SpecID As Integer
    ''' <summary>
    ''' 型式ID
    ''' </summary>
    Dim FormID As Integer
    ''' <summary>
    ''' The remaining fields carry no documentation here; SF is the only fractional value in the
    ''' record.
    ''' </summary>
    Dim Rotation As Integer
    Dim SF As Double
    Dim PowerUnit As Integer
    Dim InputMode As Integer
End Structure

#End Region

#Region "結果画面用"
<Serializable()> _
Public Structure BeltRecommend
    ''' <summary>
    ''' SpecID and FormID sit next to their display names, so each result row can be shown without
    ''' another catalog lookup.
    ''' </summary>
    Dim SpecID As Integer
    Dim SpecName As String
    Dim FormID As Integer
    Dim FormName As String
    Dim BeltLength As Double
    Dim CalcLength As Double
    Dim CalcNum As Double
    Dim CalcMinNum As Double
    Dim SelNum As Integer
    Dim DrivePully As Double
    Dim MaxVelocity As Double
    Dim MaxInitTension As Double
	'Added 2016/04/26 Ver10.10
	Dim LayoutList As List(Of Layout)
	'Added 2016/04/26 Ver10.10
	Dim SumSpanLength As Double
	''' <summary>
	''' Each Conds entry holds its own Results dictionary, so the results form three levels:
	''' recommendation, condition, then per-key Results.
	''' </summary>
	Dim CondList As List(Of Conds)
    Dim ReCalc As Integer
    Dim Life As Double
End Structure

<Serializable()> _
Public Structure Conds
    Dim Cond As Integer
    Dim Velocity As Double
    ''' <summary>
    ''' Results are looked up by integer key inside each condition.
    ''' </summary>
    Dim ResultList As Dictionary(Of Integer, Results)
    Dim CentTension As Double
    Dim InitTension As Double
    Dim CalcNumber As Double
    Dim SelectNumber As Double
End Structure

<Serializable()> _
Public Structure Results
    Dim Rpm As Double
    Dim TransPower As Double
    Dim DesignPower As Double
    Dim SpanTension As Double
    Dim NeedNumber As Double
    Dim SelectNumber As Double
    Dim Deflection As Double
    Dim DeflectionLoadNew As Double
    Dim DeflectionLoadRe As Double
    Dim DeflectionLoadMin As Double
    Dim FrequencyNew As Double
    Dim FrequencyRe As Double
    Dim FrequencyMin As Double
    Dim PullyLoadStatic As Double
    Dim PullyLoadDynamic As Double
    'Add 2017/06/22 Ver11.20
    Dim AKWBean As AKWBean
	Dim ValidTension As Double
	Dim Tension As Double            'Add 03/18 Ver5.80
	Dim CorrectionTension As Double
	Dim TensionRate As Double
	Dim PermitRate As Double
End Structure

<Serializable()> _
Public Structure ServiceFactorData
    ''' <summary>
    ''' TotalSF is stored next to the individual integer selections and lists that make up the
    ''' service factor data.
    ''' </summary>
    Dim TotalSF As Double
    Dim Application As Integer
    Dim DrivingUnit As Integer
    Dim RunningTime As Integer
    Dim UseEnvironments As List(Of Integer)
    Dim NumberOfIdlers As List(Of NumberOfIdlers)
End Structure
#End Region

<Serializable()> _
Public Structure StdBeltNames
    Dim StdBeltLength As Double
    Dim StdBeltName As String
End Structure

<Serializable()> _
Public Structure MoveInfo
    ''' <summary>
    ''' Declared with Public, which has the same effect as Dim inside a structure.
    ''' </summary>
    Public SpecID As Integer
    Public FormID As Integer
    Public TargetLength As Double
    Public FTargetLength As Double
    Public MoveType As Integer		'変更 12/02/01 Ver5.05
    Public FMoveType As Integer
	''' <summary>
	''' The LinearMove, RotationalMove and SpringMove fields appear together with the same types in
	''' Adjustments.
	''' </summary>
	Public LinearMove As LinearMove 'Add 03/18 Ver5.80
    Public RotationalMove As RotationalMove
	Public SpringMove As SpringMove
End Structure

'Add 11/17 Ver5.00
'----------------------------------------------------------------Start
<Serializable()> _
Public Structure Adjustments
	Dim TargetLength As Double
	Dim CalcLength As Double
    ''' <summary>
    ''' Four separate layout lists are kept; each starts as Nothing until a list is assigned.
    ''' </summary>
    Dim LayoutList As List(Of Layout)                 '追加 2015/02/13 Ver9.20
    Dim LayoutListW As List(Of Layout)
    Dim LayoutListB As List(Of Layout)
    Dim LayoutListF As List(Of Layout)
    Dim MoveType As Integer							  '追加 2011/02/01 Ver5.05
    Dim FMoveType As Integer
    Dim LinearMove As LinearMove                      '追加 2011/03/31 Ver5.80
	Dim RotationalMove As RotationalMove
	Dim SpringMove As SpringMove
	Dim FTargetLength As Double
End Structure
'----------------------------------------------------------------End

<Serializable()> _
Public Structure Agriculture
	Dim InstalAllow As Double
	Dim ArmRotationAngle As Double
End Structure

'Add 02/18 Ver5.70
'----------------------------------------------------------------Start
<Serializable()> _
Public Structure CalcLength
	Dim pullyNoMax As Integer
    ''' <summary>
    ''' R, X and Y are arrays that must be allocated before use; X and Y are Single while R is
    ''' Double.
    ''' </summary>
    Dim R As Double()
    Dim X As Single()
    Dim Y As Single()
	Dim PitchP As Double
	Dim PitchB As Double
    Dim spanLength As Double()
    Dim ContactAngle As Double()
    Dim cent As Double()
    Dim ang3 As Double()
	Dim length As Double
	''' <summary>
	''' An integer flag kept next to the computed length.
	''' </summary>
	Dim lflag As Integer
End Structure
'----------------------------------------------------------------End

'レイアウト作成画面で使用
'基本計算の手動移動ボタンクリック後の距離保存用
<Serializable()> _
Public Structure Layout
	Dim No As Integer			'プーリー番号[1-]
    '20180116 #Issue42 データの不整合も取得 Start
    Dim Xcoord As Double		'X座標
    Dim Ycoord As Double		'Ｙ座標
    '20180116 #Issue42 データの不整合も取得 End
    '20180117 #Issue66 コピーし忘れも取得 Start
    Dim InOut As Integer
    '20180117 #Issue66 コピーし忘れも取得 End
	Dim PulleyDia As Double			'プーリー直径
	Dim Pitch As Double			'ピッチ長
	Dim ArcContact As Double			'包含角
	Dim ContactAngle As Double			'主動プーリーを起点とした接点
	Dim SpanLen As Double		    '単純スパン長さ コピーできない点に注意！最後に『0』を設定している
    ''' <summary>
    ''' Stored as Single, unlike the Double coordinates and diameters above.
    ''' </summary>
    Dim CenterDistance As Single

End Structure

''' <summary>
''' Not marked Serializable, unlike the other structures here, so it cannot be binary serialized
''' with them.
''' </summary>
Public Structure PictureField
    Dim www As Single
    Dim xmin As Single
    Dim ymax As Single
    Dim max As Integer
    ''' <summary>
    ''' The gx, gy and wd arrays start as Nothing and need allocating before any element is set.
    ''' </summary>
    Dim gx As Single()
    Dim gy As Single()
    Dim wd As Single()
    Dim xdif As Single
    Dim ydif As Single
    Dim ax As Single
    Dim ay As Single
    Dim al As Single
    Dim az As Integer
    Dim Pnum As Integer
End Structure
