' Collects the shared constants, enums and two small helper functions the belt design program
' draws on: settings-file keys and their stored codes, UI unit labels, input limits, regex
' patterns, tab positions, grid row and column positions, image and master-data paths, and belt
' spec, form and option codes. Values are grouped in nested classes by the screen, grid or belt
' family (V, RIB, TG, FS) they serve. Several groups repeat the same numbering once per family,
' and the *RSLT classes inherit a group so its enums can also be reached under a result-grid name.
' Most grid and tab values are positions, so renumbering one member shifts everything that indexes
' by it.
Option Strict On

Public Class ClsConst

    ''' <summary>
    ''' Culture names in .NET's language-region form, as accepted by CultureInfo; Japanese and US
    ''' English are the only two defined.
    ''' </summary>
    Public Class CULTUER
        Public Const JP_JP As String = "ja-JP"
        Public Const EN_US As String = "en-US"
    End Class

    ''' <summary>
    ''' Both patterns are anchored at start and end, so the whole string must match, and the + needs
    ''' at least one character, so an empty string fails both. The classes are ASCII only, so
    ''' full-width digits fail. HALF_ALPHANUM also admits a space: "AB 12" passes but "AB-12" fails.
    ''' Under .NET Regex, $ also matches before a final line feed, so "123" followed by a newline
    ''' still passes HALF_NUM.
    ''' </summary>
    Public Class RXP
        '半角数字
        Public Const HALF_NUM As String = "^[0-9]+$"

        '半角英数字
        Public Const HALF_ALPHANUM As String = "^[a-zA-Z0-9 ]+$"
    End Class

    ''' <summary>
    ''' XML declaration values plus one root element name per belt family, so each of the four
    ''' families writes a distinct root element.
    ''' </summary>
    Public Class XML
        Public Const VERSION As String = "1.0"
        Public Const ENCODING As String = "utf-8"

        Public Const ROOT_TG As String = "TimingBelt"
        Public Const ROOT_V As String = "VBelt"
        Public Const ROOT_FS As String = "FreeSpanBelt"
        Public Const ROOT_RIB As String = "RibBelt"
    End Class

    Public Class CHKBOX
        ''' <summary>
        ''' Integer form of a check box state, 1 for on and 0 for off; LOAD_ON_ and LOAD_OFF below
        ''' use the same two numbers.
        ''' </summary>
        Public Const ON_ As Integer = 1
        Public Const OFF As Integer = 0
    End Class

    ''' <summary>
    ''' チェック処理関連定数
    ''' </summary>
    Public Class CHK
        ''' <summary>
        ''' 座標値最大
        ''' </summary>
        Public Const XY_MIN As Double = -99999.99R
        ''' <summary>
        ''' Lower and upper limits for numeric inputs, one MIN/MAX pair per quantity. Coordinates
        ''' are symmetric about zero. Pulley diameter, use rate and target length have positive
        ''' lower limits (0.01 or 0.1), so zero falls below their range, while arc, rpm, power and
        ''' idler count allow 0. Some pairs are Integer and some Double.
        ''' </summary>
        Public Const XY_MAX As Double = +99999.99R

        ''' <summary>
        ''' プーリー径 single
        ''' </summary>
        Public Const PULLEY_MAX As Double = 3000
        Public Const PULLEY_MIN As Double = 0.01R

        ''' <summary>
        ''' 包角
        ''' </summary>
        Public Const ARC_MAX As Integer = 360
        Public Const ARC_MIN As Integer = 0

        ''' <summary>
        ''' 回転数
        ''' </summary>
        Public Const RPM_MAX As Integer = 20000
        Public Const RPM_MIN As Integer = 0

        ''' <summary>
        ''' 使用率
        ''' </summary>
        Public Const USE_RATE_MAX As Double = 100
        Public Const USE_RATE_MIN As Double = 0.1R

        ''' <summary>
        ''' 伝達動力
        ''' </summary>
        Public Const TRANSPOWER_MAX As Integer = 3000
        Public Const TRANSPOWER_MIN As Integer = 0

        ''' <summary>
        ''' アイドラー数
        ''' </summary>
        Public Const IDLERSNUM_MAX As Integer = 999
        Public Const IDLERSNUM_MIN As Integer = 0

        ''' <summary>
        ''' 目標長さ
        ''' </summary>
        Public Const TARGETLENGTH_MAX As Double = 999999.99R
        Public Const TARGETLENGTH_MIN As Double = 0.01R
    End Class

    ''' <summary>
    ''' アプリケーション設定ファイル関連
    ''' </summary>
    Public Class APPCONFIG
        ''' <summary>
        ''' CMN_CONF_NM_JP is the Japanese display name for the file named by CMN_CONF_NM. The
        ''' remaining constants are setting key names, each followed by the values that key may
        ''' hold; those values are strings such as "1" and "2", not integers.
        ''' </summary>
        Public Const CMN_CONF_NM_JP As String = "アプリケーション設定ファイル"
        Public Const CMN_CONF_NM As String = "BeltDesignProgram.exe.config"

        Public Const OS As String = "OS_Type"
        Public Const OS_JP As String = "1"
        Public Const OS_EN As String = "2"

        ''' <summary>
        ''' One version key per belt family; the unsuffixed VERSION is the TG key.
        ''' </summary>
        Public Const VERSION As String = "Version_TG"
        Public Const VERSION_V As String = "Version_V"
        Public Const VERSION_FS As String = "Version_FS"
        Public Const VERSION_RIB As String = "Version_RIB"

        ''' <summary>
        ''' Each text setting comes as a pair, _J for Japanese and _E for English.
        ''' </summary>
        Public Const URL_J As String = "URL_J"
        Public Const URL_E As String = "URL_E"
        Public Const ADDRESS_J As String = "Address_J"
        Public Const ADDRESS_E As String = "Address_E"
        Public Const DISCLAIMER_J As String = "Disclaimer_J"
        Public Const DISCLAIMER_E As String = "Disclaimer_E"

        Public Const USERTYPE As String = "UserType"
        Public Const USERTYPE_IN As String = "1"
        Public Const USERTYPE_OT As String = "2"

        Public Const OUTUSERTYPE As String = "OutUserType"
        Public Const OUTUSERTYPE_IN As String = ""
        Public Const OUTUSERTYPE_TU As String = "1"
        Public Const OUTUSERTYPE_OU As String = "2"
    End Class

    ''' <summary>
    ''' STR is the settings key, and JPN and ENG are its stored codes. The same "1"/"2" coding
    ''' recurs in UILENGTH, UIFORCE, PRINTLANGUAGE and PRINTSIZE, where each _VAL is the stored code
    ''' and the matching _STR is the label shown for it. For example, UILENGTH.MM_VAL "1" goes with
    ''' "mm".
    ''' </summary>
    Public Class UILANGUAGE
        Public Const STR As String = "UILanguage"
        Public Const JPN As String = "1"
        Public Const ENG As String = "2"
    End Class

    Public Class UILENGTH
        Public Const STR As String = "UILength"
        Public Const MM_VAL As String = "1"
        Public Const MM_STR As String = "mm"
        Public Const IN_VAL As String = "2"
        Public Const IN_STR As String = "in"
    End Class

    Public Class UIFORCE
        Public Const STR As String = "UIForce"
        Public Const N__VAL As String = "1"
        Public Const N__STR As String = "N"
        Public Const LB_VAL As String = "2"
        Public Const LB_STR As String = "lb"
    End Class

    ''' <summary>
    ''' Four area codes, "1" to "4".
    ''' </summary>
    Public Class UIAREA
        Public Const STR As String = "UIArea"
        Public Const JP As String = "1"
        Public Const EU As String = "2"
        Public Const AM As String = "3"
        Public Const OT As String = "4"
    End Class

    ''' <summary>
    ''' Unlike the groups above, UISTANDARD and UIBELTDESIGNPROGRAM store Integer codes under a
    ''' string key, so a value read back as text must be converted before it is compared. UISTANDARD
    ''' counts from 0 and UIBELTDESIGNPROGRAM from 1.
    ''' </summary>
    Public Class UISTANDARD
        Public Const STR As String = "UIStandard"
        Public Const JIS As Integer = 0
        Public Const DIN As Integer = 1
        Public Const ARPM As Integer = 2
        Public Const BLANK As Integer = 3
    End Class

    Public Class UIBELTDESIGNPROGRAM
        Public Const STR As String = "UIBeltDesignProgram"
        Public Const VBELT As Integer = 1
        Public Const TIMING As Integer = 2
        Public Const RIBSTART As Integer = 3
        Public Const FREESPAN As Integer = 4
    End Class

    Public Class PRINTLANGUAGE
        Public Const STR As String = "PrintLanguage"
        Public Const JPN_VAL As String = "1"
        Public Const JPN_STR As String = "Japanese"
        Public Const ENG_VAL As String = "2"
        Public Const ENG_STR As String = "English"
    End Class

    Public Class PRINTSIZE
        Public Const STR As String = "PrintSize"
        Public Const A4_VAL As String = "1"
        Public Const A4_STR As String = "A4"
        Public Const LT_VAL As String = "2"
        Public Const LT_STR As String = "Letter"
    End Class

    ''' <summary>
    ''' SPEED has no STR key, only code and label pairs.
    ''' </summary>
    Public Class SPEED
        Public Const MS_VAL As String = "1"
        Public Const MS_STR As String = "m/s"
        Public Const PFM_VAL As String = "2"
        Public Const PFM_STR As String = "fpm"
    End Class

    'タブインデックス
    Public Class TABIDX
        ''' <summary>
        ''' Zero-based tab positions. TABIDX_TG splits the product tab into belt and pulley tabs,
        ''' which moves LAYDESI from 5 to 6. TABIDX_FS has the same split but no LAYDESI. An index
        ''' taken from one class selects a different tab on a screen laid out by another.
        ''' </summary>
        Public Const INPUT As Integer = 0
        Public Const RCMMND As Integer = 1
        Public Const LAYOUT As Integer = 2
        Public Const RESULT As Integer = 3
        Public Const PRODUCT As Integer = 4
        Public Const LAYDESI As Integer = 5
    End Class

    Public Class TABIDX_TG
        Public Const INPUT As Integer = 0
        Public Const RCMMND As Integer = 1
        Public Const LAYOUT As Integer = 2
        Public Const RESULT As Integer = 3
        Public Const PRODUCT_BELT As Integer = 4
        Public Const PRODUCT_PULLEY As Integer = 5
        Public Const LAYDESI As Integer = 6
    End Class

    Public Class TABIDX_FS
        Public Const INPUT As Integer = 0
        Public Const RCMMND As Integer = 1
        Public Const LAYOUT As Integer = 2
        Public Const RESULT As Integer = 3
        Public Const PRODUCT_BELT As Integer = 4
        Public Const PRODUCT_PULLEY As Integer = 5
    End Class

    Public Class CST_TYPEID
        ''' <summary>
        ''' Two type codes, 0 and 1.
        ''' </summary>
        Public Const _SINGLE As Integer = 0
        Public Const _DOUBLE As Integer = 1
    End Class

    Public Class CST_SPECID
        ''' <summary>
        ''' The values do not follow declaration order: MTG2 is 5, below GTGX's 6. Sorting by these
        ''' numbers therefore gives a different order from the list.
        ''' </summary>
        Public Const GTGX As Integer = 6
        Public Const GTG2P As Integer = 7
        Public Const GTG3 As Integer = 8
        Public Const MTG2 As Integer = 5
    End Class

    Public Class CST_ROTATION
        ''' <summary>
        ''' Three distinct codes. LANDR is 2, not RIGHT plus LEFT_ (0 + 1 = 1), so these are not
        ''' flags to combine.
        ''' </summary>
        Public Const RIGHT As Integer = 0
        Public Const LEFT_ As Integer = 1
        Public Const LANDR As Integer = 2
    End Class

    ''' <summary>
    ''' Keys in SendKeys notation. The braces mark a named key; without them, "ESC" would be sent as
    ''' three letters.
    ''' </summary>
    Public Const SENDKEY_ESC As String = "{ESC}"
    Public Const SENDKEY_TAB As String = "{TAB}"
    Public Const SENDKEY_ENT As String = "{ENTER}"
    Public Const SENDKEY_UP_ As String = "{UP}"

    Public Const HYPHEN As String = "-"

    '適用カッコ 開始・終了
    Public Const KACCO_ST As String = "("
    ''' <summary>
    ''' Strings used to wrap text: KACCO_ST &amp; "x" &amp; KACCO_ED gives "(x)".
    ''' </summary>
    Public Const KACCO_ED As String = ")"


    ''' <summary>
    ''' Font family names, looked up by name.
    ''' </summary>
    Public Const FONT_MS_UIGOTHIC As String = "MS UI Gothic"
    Public Const FONT_SOURCE_CODE As String = "Source Code Pro"
    Public Const FONT_CONSOLAS___ As String = "consolas"

    ''' <summary>
    ''' Convergence limits are kept per belt family, with separate inch values for V and RIB. The TG
    ''' limit is several orders of magnitude smaller than the others, so a limit from another family
    ''' or unit does not carry over.
    ''' </summary>
    Public Const CONVERGE_V As Double = 0.005
    Public Const CONVERGE_RIB As Double = 0.005
    Public Const CONVERGE_TG As Double = 0.00000001
    Public Const CONVERGE_INCH_V As Double = 0.132
    Public Const CONVERGE_INCH_RIB As Double = 0.132

    Public Const BELT_LENGTH_LIMIT As Double = 100000

    'OpenFormCommonのインスタンスがNothingの場合のMsgBoxメッセージ
    Public Const MST_NOTHING As String = "Mst is Nothing"

    ''' <summary>
    ''' File name of the user settings file and its Japanese display name, parallel to the pair in
    ''' APPCONFIG.
    ''' </summary>
    Public Const USER_CONF_NM_JP As String = "ユーザ設定ファイル"
    Public Const USER_CONF_NM As String = "user.config"

    ''' <summary>
    ''' Label text for revolution speed, percentage and frequency.
    ''' </summary>
    Public Const RPM_STR As String = "rpm"
    Public Const PCT_STR As String = "%"
    Public Const HZ__STR As String = "Hz"

    ''' <summary>
    ''' VER ends in a space, so text appended to it stays separated from "Ver".
    ''' </summary>
    Public Const VER As String = "Ver "
    Public Const VER_I As String = "i"

    ''3種系統（GTG2P,GTG3,MTG2）定数
    Public Const AUTO As Integer = 0
    ''' <summary>
    ''' A two-value selector in which 0 is AUTO.
    ''' </summary>
    Public Const DR_NO As Integer = 1

    ' プーリー(Pulley)種類コンボボックス(聞)
    Public Const PULLEY_IN As Integer = 0

    ' プーリー(Pulley)種類コンボボックス(出)
    Public Const PULLEY_OUT As Integer = 1

    ' プーリー(Pulley)種類コンボボックス(緊)
    Public Const PULLEY_CLANP As Integer = 2

    ''入力モード
    Public Const INPUTMODE_ACTUAL As Integer = 0
    ''' <summary>
    ''' Two input modes, 0 for actual and 1 for motor.
    ''' </summary>
    Public Const INPUTMODE_MOTOR As Integer = 1

    '負荷掛け
    Public Const LOAD_ON_ As Integer = 1
    Public Const LOAD_OFF As Integer = 0

    '単位コンボボックス単位
    Public Const COL_UNIT As Integer = 1

    '計算処理関連定数-----------------------------------------------------------------
    Public Const TG_FACT_APPLICATION_CNT As Integer = 34
    ''' <summary>
    ''' TG has 34 application entries and the other families have 4 each. V_FACT and RIB_FACT each
    ''' define exactly four application codes, AP01 to AP04.
    ''' </summary>
    Public Const V_FACT_APPLICATION_CNT As Integer = 4
    Public Const FS_FACT_APPLICATION_CNT As Integer = 4
    Public Const RIB_FACT_APPLICATION_CNT As Integer = 4

    '他の数値入力欄（1に初期値を持たせる）
    Public Const NUMBER_INIT As Double = 1

    ' 重力加速度g(m/s^2)
    Public Shared gravity As Double = 9.81

    ''' <summary>
    ''' レイアウトタブ-レイアウトグリッド関連
    ''' </summary>
    Public Class LAYOUTGRID
        ''' <summary>
        ''' COL_INOUT 3 equals the IO_ column in the LO_GRD and LC_GRD classes, and COL_NO_TEETH 4
        ''' equals TEH in LC_GRD_TG. If the grid columns are reordered, these constants and those
        ''' enums must change together.
        ''' </summary>
        Public Const ROWCOUNT_MIN As Integer = 2 '最小行数(Pulleyは最低２行必要)

        Public Const COL_INOUT As Integer = 3 '入出力セル（生成する際に使用）
        Public Const COL_NO_TEETH As Integer = 4 '入出力歯付きセル（生成する際に使用）

        Public Const ROW_HEIGHT As Integer = 24
    End Class

    ' TG　レイアウトグリッドV定数
    Public Class LO_GRD_V
        ''' <summary>
        ''' Pulley n sits at row n - 1, so PNO01 is 0 and PNO20 is 19. The 20 enum members fill
        ''' ROWCNT_MAX exactly, and ROWCNT_MIN keeps at least two pulley rows.
        ''' </summary>
        Public Const ROWCNT_MIN As Integer = 2 '最小行数(Pulleyは最低２行必要)
        Public Const ROWCNT_MAX As Integer = 20 '最大行数(V8.1.5Bは20行)

        Public Const ROW_HEIGHT As Integer = 24

        ' プーリーデータNo
        Public Enum ROW
            PNO01 = 0
            PNO02 = 1
            PNO03 = 2
            PNO04 = 3
            PNO05 = 4
            PNO06 = 5
            PNO07 = 6
            PNO08 = 7
            PNO09 = 8
            PNO10 = 9
            PNO11 = 10
            PNO12 = 11
            PNO13 = 12
            PNO14 = 13
            PNO15 = 14
            PNO16 = 15
            PNO17 = 16
            PNO18 = 17
            PNO19 = 18
            PNO20 = 19
        End Enum

        'COLUMN
        '（レイアウトでは各端子が行）TrでPulleyが各切換で列増やしデータを比較する形（COLUMNを増やす）。
        ' LOは端子をROWに設定のため、切り替える端子を増やす場合ROWを増やしデータを比較する形。
        Public Enum COL
            NO_ = 0
            X__ = 1
            Y__ = 2
            IO_ = 3
            P_D = 4
            ARC = 5
            S_L = 6
            C_D = 7
        End Enum
    End Class

    'TG　レイアウトグリッドRIB定数
    Public Class LO_GRD_RIB
        ''' <summary>
        ''' Same limits and the same row and column numbering as LO_GRD_V, so either class's enums
        ''' pick the same cells as long as both are kept identical.
        ''' </summary>
        Public Const ROWCNT_MIN As Integer = 2 '最小行数(Pulleyは最低２行必要)
        Public Const ROWCNT_MAX As Integer = 20 '最大行数(V8.1.5Bは20行)

        Public Const ROW_HEIGHT As Integer = 24

        ' プーリーデータNo
        Public Enum ROW
            PNO01 = 0
            PNO02 = 1
            PNO03 = 2
            PNO04 = 3
            PNO05 = 4
            PNO06 = 5
            PNO07 = 6
            PNO08 = 7
            PNO09 = 8
            PNO10 = 9
            PNO11 = 10
            PNO12 = 11
            PNO13 = 12
            PNO14 = 13
            PNO15 = 14
            PNO16 = 15
            PNO17 = 16
            PNO18 = 17
            PNO19 = 18
            PNO20 = 19
        End Enum

        Public Enum COL
            NO_ = 0
            X__ = 1
            Y__ = 2
            IO_ = 3
            P_D = 4
            ARC = 5
            S_L = 6
            C_D = 7
        End Enum
    End Class

    Public Class TRANSMISSION
        Public Const ROWCOUNT_MIN As Integer = 1 '最小行数

        Public Const ROW_HEIGHT As Integer = 15
    End Class

    ' V用トランスミッションデータグリッド定数（行1～22 + "無負荷"1行 = 計23行）
    Public Class TR_GRD_V
        ''' <summary>
        ''' The first three rows are REV__, US_RT and VELO_, and pulley n sits at row n + 2: PNO05
        ''' is 7 and PNO20 is 22. The 23 ROW members fill ROWCNT_MAX exactly.
        ''' </summary>
        Public Const ROWCNT_MIN As Integer = 1 '最小行数
        Public Const ROWCNT_MAX As Integer = 23 '最大行数 (P1～P22 + 無負荷(CONDCNT + 1) = 23 )

        Public Const ROW_HEIGHT As Integer = 15

        ''' <summary>
        ''' Equals the number of condition columns, CON01 through CON10.
        ''' </summary>
        Public Const CONDCNT As Integer = 10 ' 条件数

        Public Enum ROW
            REV__ = 0
            US_RT = 1
            VELO_ = 2
            PNO01 = 3
            PNO02 = 4
            PNO03 = 5
            PNO04 = 6
            PNO05 = 7
            PNO06 = 8
            PNO07 = 9
            PNO08 = 10
            PNO09 = 11
            PNO10 = 12
            PNO11 = 13
            PNO12 = 14
            PNO13 = 15
            PNO14 = 16
            PNO15 = 17
            PNO16 = 18
            PNO17 = 19
            PNO18 = 20
            PNO19 = 21
            PNO20 = 22
        End Enum

        ''' <summary>
        ''' Turns a column into its condition number by subtracting 2, so CON01 (3) gives "1" and
        ''' CON10 (12) gives "10". NAME_, UNIT_ and LD_YN hold no condition and all give "0". Any
        ''' other value, even one outside the enum such as 20, still goes through the subtraction
        ''' and yields "18".
        ''' </summary>
        Public Shared Function ToStringConNo(ByVal e As COL) As String
            Select Case e
                Case COL.NAME_, COL.UNIT_, COL.LD_YN
                    Return "0"
                Case Else
                    Return (e - 2).ToString
            End Select
        End Function

        ''' <summary>
        ''' Three fixed columns come before ten condition columns, so condition k is column k + 2.
        ''' ToStringConNo depends on this offset, so inserting another fixed column means changing
        ''' its subtraction as well.
        ''' </summary>
        Public Enum COL
            NAME_ = 0
            UNIT_ = 1
            LD_YN = 2
            CON01 = 3
            CON02 = 4
            CON03 = 5
            CON04 = 6
            CON05 = 7
            CON06 = 8
            CON07 = 9
            CON08 = 10
            CON09 = 11
            CON10 = 12
        End Enum
    End Class

    ' RIB用トランスミッションデータグリッド定数（行1～22 + "無負荷"1行 = 計23行）
    Public Class TR_GRD_RIB
        ''' <summary>
        ''' Mirrors TR_GRD_V value for value, including ToStringConNo and its offset of 2.
        ''' </summary>
        Public Const ROWCNT_MIN As Integer = 1 '最小行数
        Public Const ROWCNT_MAX As Integer = 23 '最大行数 (P1～P22 + 無負荷(CONDCNT + 1) = 23 )

        Public Const ROW_HEIGHT As Integer = 15

        Public Const CONDCNT As Integer = 10 ' 条件数

        Public Enum ROW
            REV__ = 0
            US_RT = 1
            VELO_ = 2
            PNO01 = 3
            PNO02 = 4
            PNO03 = 5
            PNO04 = 6
            PNO05 = 7
            PNO06 = 8
            PNO07 = 9
            PNO08 = 10
            PNO09 = 11
            PNO10 = 12
            PNO11 = 13
            PNO12 = 14
            PNO13 = 15
            PNO14 = 16
            PNO15 = 17
            PNO16 = 18
            PNO17 = 19
            PNO18 = 20
            PNO19 = 21
            PNO20 = 22
        End Enum

        Public Shared Function ToStringConNo(ByVal e As COL) As String
            Select Case e
                Case COL.NAME_, COL.UNIT_, COL.LD_YN
                    Return "0"
                Case Else
                    Return (e - 2).ToString
            End Select
        End Function

        Public Enum COL
            NAME_ = 0
            UNIT_ = 1
            LD_YN = 2
            CON01 = 3
            CON02 = 4
            CON03 = 5
            CON04 = 6
            CON05 = 7
            CON06 = 8
            CON07 = 9
            CON08 = 10
            CON09 = 11
            CON10 = 12
        End Enum
    End Class

    ' TG用トランスミッションデータグリッド定数（行1～22 + "無負荷"1行 = 計23行）
    Public Class TR_GRD_TG

        ''' <summary>
        ''' Only the ROW enum, numbered the same as TR_GRD_V.ROW, with no row limits or COL enum.
        ''' </summary>
        Public Enum ROW
            REV__ = 0
            US_RT = 1
            VELO_ = 2
            PNO01 = 3
            PNO02 = 4
            PNO03 = 5
            PNO04 = 6
            PNO05 = 7
            PNO06 = 8
            PNO07 = 9
            PNO08 = 10
            PNO09 = 11
            PNO10 = 12
            PNO11 = 13
            PNO12 = 14
            PNO13 = 15
            PNO14 = 16
            PNO15 = 17
            PNO16 = 18
            PNO17 = 19
            PNO18 = 20
            PNO19 = 21
            PNO20 = 22
        End Enum

    End Class

    Public Class UIPOWER

        ''' <summary>
        ''' Settings key for the power unit, followed by the label text for each unit.
        ''' </summary>
        Public Const STR As String = "UIPOWER"

        Public Const kW_STR As String = "kW"
        Public Const W_STR As String = "W"
        Public Const HP_STR As String = "HP"
        Public Const PS_STR As String = "PS"
        Public Const Nm_STR As String = "Nm"
        Public Const Ncm_STR As String = "Ncm"
        Public Const lbin_STR As String = "lb-in"
        Public Const lbft_STR As String = "lb-ft"
        Public Const kg_STR As String = "kg"

    End Class

    ''' <summary>
    ''' Numbered from 1 in the same order as the UIPOWER labels, from kW = 1 to kg = 9. No member is
    ''' 0, so an unassigned UNIT_POWER variable (default 0) matches none of them.
    ''' </summary>
    Public Enum UNIT_POWER
        kW = 1
        W = 2
        HP = 3
        PS = 4
        Nm = 5
        Ncm = 6
        lbin = 7
        lbft = 8
        kg = 9
    End Enum

    Public Class INPUTTAB_INPUT

        ''' <summary>
        ''' Here "0" means OK, whereas CHKBOX uses 1 for on; take care not to mix the two codings.
        ''' </summary>
        Public Const OK As String = "0"
        Public Const NG As String = "1"

    End Class


    Public Class RECOMMENDGRID
        ''' <summary>
        ''' Column positions in the recommend grid. FS_RECOMMENDGRID uses 10, 14 and 15 for its own
        ''' grid, so the two sets are not interchangeable.
        ''' </summary>
        Public Const COL_INDEX As Integer = 9

        Public Const COL_SPECID As Integer = 10
        Public Const COL_PROFILEID As Integer = 11

    End Class

    Public Class RC_GRD_V

        ''' <summary>
        ''' Eleven columns, 0 to 10. Each name column has an ID column later in the list: SP_NM 0
        ''' with SP_ID 8, and FM_NM 1 with FM_ID 9.
        ''' </summary>
        Public Enum COL
            SP_NM = 0
            FM_NM = 1
            LEN__ = 2
            NUM__ = 3
            P_DIA = 4
            VELO_ = 5
            TEN__ = 6
            IDX__ = 7
            SP_ID = 8
            FM_ID = 9
            NDNUM = 10
        End Enum

    End Class

    Public Class RC_GRD_RIB

        ''' <summary>
        ''' Same column numbering as RC_GRD_V.
        ''' </summary>
        Public Enum COL
            SP_NM = 0
            FM_NM = 1
            LEN__ = 2
            NUM__ = 3
            P_DIA = 4
            VELO_ = 5
            TEN__ = 6
            IDX__ = 7
            SP_ID = 8
            FM_ID = 9
            NDNUM = 10
        End Enum

    End Class

    Public Class MOVE_TYPE
        ''' <summary>
        ''' Two movement codes, 0 and 1.
        ''' </summary>
        Public Const LINEAR As Integer = 0          '直進
        Public Const ROTATIONAL As Integer = 1      '旋回
    End Class


    ''' <summary>
    ''' Adds nothing of its own. Through inheritance, LORSLT_GRD_V.COL.P_D is 4 and
    ''' LORSLT_GRD_V.ROWCNT_MAX is 20, so any edit to LO_GRD_V also changes the layout result grid.
    ''' </summary>
    Public Class LORSLT_GRD_V
        Inherits ClsConst.LO_GRD_V
    End Class

    ''' <summary>
    ''' Inherits all of TR_GRD_V, including its ROW and COL enums, CONDCNT and ToStringConNo, under
    ''' the result-grid name.
    ''' </summary>
    Public Class TRRSLT_GRD_V
        Inherits ClsConst.TR_GRD_V
    End Class

    Public Class CALRSLT_GRD_V
        ''' <summary>
        ''' Two fixed columns, NAME_ and UNIT_, are followed by one column per pulley, so pulley n
        ''' is column n + 1 (PNO01 is 2, PNO20 is 21). This is transposed from LO_GRD_V: here
        ''' pulleys are columns and result quantities are rows.
        ''' </summary>
        Public Const ROWCNT_MAX As Integer = 16 '最大行数

        Public Enum COL As Integer
            NAME_ = 0

            UNIT_ = 1
            PNO01 = 2

            PNO02 = 3
            PNO03 = 4
            PNO04 = 5
            PNO05 = 6
            PNO06 = 7
            PNO07 = 8
            PNO08 = 9
            PNO09 = 10
            PNO10 = 11
            PNO11 = 12
            PNO12 = 13
            PNO13 = 14
            PNO14 = 15
            PNO15 = 16
            PNO16 = 17
            PNO17 = 18
            PNO18 = 19
            PNO19 = 20
            PNO20 = 21
        End Enum

        ''' <summary>
        ''' The DF_ and FQ_ rows each come in NEW, RE_ and MIN triples, with the LD_ rows last.
        ''' </summary>
        Public Enum ROW As Integer
            REVO__ = 0
            TS_PW_ = 1
            DS_PW_ = 2
            SP_TEN = 3
            NUM___ = 4
            MS_TEN = 5
            IS_TEN = 6
            RE_TEN = 7
            DF_LEN = 8
            DF_NEW = 9
            DF_RE_ = 10
            DF_MIN = 11
            FQ_NEW = 12
            FQ_RE_ = 13
            FQ_MIN = 14
            LD_STC = 15
            LD_DYN = 16
        End Enum
    End Class

    ''' <summary>
    ''' Same inheritance pattern as LORSLT_GRD_V, over the RIB layout grid.
    ''' </summary>
    Public Class LORSLT_GRD_RIB
        Inherits ClsConst.LO_GRD_RIB
    End Class

    ''' <summary>
    ''' Same inheritance pattern as TRRSLT_GRD_V, over the RIB transmission grid.
    ''' </summary>
    Public Class TRRSLT_GRD_RIB
        Inherits ClsConst.TR_GRD_RIB
    End Class

    ''' <summary>
    ''' Same column and row numbering as CALRSLT_GRD_V.
    ''' </summary>
    Public Class CALRSLT_GRD_RIB
        Public Const ROWCNT_MAX As Integer = 16 '最大行数

        Public Enum COL As Integer
            NAME_ = 0

            UNIT_ = 1
            PNO01 = 2

            PNO02 = 3
            PNO03 = 4
            PNO04 = 5
            PNO05 = 6
            PNO06 = 7
            PNO07 = 8
            PNO08 = 9
            PNO09 = 10
            PNO10 = 11
            PNO11 = 12
            PNO12 = 13
            PNO13 = 14
            PNO14 = 15
            PNO15 = 16
            PNO16 = 17
            PNO17 = 18
            PNO18 = 19
            PNO19 = 20
            PNO20 = 21
        End Enum

        Public Enum ROW As Integer
            REVO__ = 0
            TS_PW_ = 1
            DS_PW_ = 2
            SP_TEN = 3
            NUM___ = 4
            MS_TEN = 5
            IS_TEN = 6
            RE_TEN = 7
            DF_LEN = 8
            DF_NEW = 9
            DF_RE_ = 10
            DF_MIN = 11
            FQ_NEW = 12
            FQ_RE_ = 13
            FQ_MIN = 14
            LD_STC = 15
            LD_DYN = 16
        End Enum
    End Class

    ' TG　レイアウトグリッドPULLEY定数
    Public Class LC_GRD_V
        ''' <summary>
        ''' Same limits and the same row and column numbering as LO_GRD_V.
        ''' </summary>
        Public Const ROWCNT_MIN As Integer = 2 '最小行数(Pulleyは最低２行必要)
        Public Const ROWCNT_MAX As Integer = 20 '最大行数(V8.1.5Bは20行)

        Public Const ROW_HEIGHT As Integer = 24

        ' プーリーデータNo
        Public Enum ROW
            PNO01 = 0
            PNO02 = 1
            PNO03 = 2
            PNO04 = 3
            PNO05 = 4
            PNO06 = 5
            PNO07 = 6
            PNO08 = 7
            PNO09 = 8
            PNO10 = 9
            PNO11 = 10
            PNO12 = 11
            PNO13 = 12
            PNO14 = 13
            PNO15 = 14
            PNO16 = 15
            PNO17 = 16
            PNO18 = 17
            PNO19 = 18
            PNO20 = 19
        End Enum

        'COLUMN
        '（レイアウトでは各端子が行）TrでPulleyが各切換で列増やしデータを比較する形（COLUMNを増やす）。
        ' LOは端子をROWに設定のため、切り替える端子を増やす場合ROWを増やしデータを比較する形。
        Public Enum COL
            NO_ = 0
            X__ = 1
            Y__ = 2
            IO_ = 3
            P_D = 4
            ARC = 5
            S_L = 6
            C_D = 7
        End Enum

    End Class

    ' TG　レイアウトグリッドRIB定数
    Public Class LC_GRD_RIB
        ''' <summary>
        ''' Same limits and the same row and column numbering as LO_GRD_RIB.
        ''' </summary>
        Public Const ROWCNT_MIN As Integer = 2 '最小行数(Pulleyは最低２行必要)
        Public Const ROWCNT_MAX As Integer = 20 '最大行数(V8.1.5Bは20行)

        Public Const ROW_HEIGHT As Integer = 24

        ' プーリーデータNo
        Public Enum ROW
            PNO01 = 0
            PNO02 = 1
            PNO03 = 2
            PNO04 = 3
            PNO05 = 4
            PNO06 = 5
            PNO07 = 6
            PNO08 = 7
            PNO09 = 8
            PNO10 = 9
            PNO11 = 10
            PNO12 = 11
            PNO13 = 12
            PNO14 = 13
            PNO15 = 14
            PNO16 = 15
            PNO17 = 16
            PNO18 = 17
            PNO19 = 18
            PNO20 = 19
        End Enum

        Public Enum COL
            NO_ = 0
            X__ = 1
            Y__ = 2
            IO_ = 3
            P_D = 4
            ARC = 5
            S_L = 6
            C_D = 7
        End Enum
    End Class

    Public Class LC_GRD_TG
        Public Const ROWCNT_MIN As Integer = 2 '最小行数(Pulleyは最低２行必要)
        Public Const ROWCNT_MAX As Integer = 20 '最大行数(V8.1.5Bは20行)

        Public Const ROW_HEIGHT As Integer = 24

        ''' <summary>
        ''' The extra TEH, O_D and MTH columns push P_D to 6 and ARC to 7, against 4 and 5 in the V
        ''' and RIB layout grids, with C_D last at 10. Indexing this grid with another class's COL
        ''' enum lands on the wrong cell. This class has no ROW enum.
        ''' </summary>
        Public Enum COL
            NO_ = 0
            X__ = 1
            Y__ = 2
            IO_ = 3
            TEH = 4
            O_D = 5
            P_D = 6
            ARC = 7
            MTH = 8
            S_L = 9
            C_D = 10
        End Enum

    End Class


    ''' <summary>
    ''' プーリーデータのgrid入力項目番号
    ''' </summary>
    Public Class CST_PULLEY_INPUT_ID

        ''' <summary>
        ''' Selects which pulley value the grid takes as input: 0 for teeth, 1 for pitch.
        ''' </summary>
        Public Const TEETH As Integer = 0

        Public Const PITCH As Integer = 1

    End Class

    ''' <summary>
    ''' LESS and MORE are 1 and 2, application codes run from 1 to 4 and running-time codes from 1
    ''' to 3; every code starts at 1. The NM_ strings are control names. RIB_FACT below holds
    ''' identical values and names.
    ''' </summary>
    Public Class V_FACT

        'ベルト運転位置の列挙型
        Public Const LESS As Integer = 1        'Inside
        Public Const MORE As Integer = 2        'Outside

        '適用
        Public Const AP01 As Integer = 1        'Light Duty
        Public Const AP02 As Integer = 2        'Medium Duty
        Public Const AP03 As Integer = 3        'Heavy Duty
        Public Const AP04 As Integer = 4        'Extra Heavy Duty

        '運転時間
        Public Const HR01 As Integer = 1        '＊＊短い（10h/d以下）
        Public Const HR02 As Integer = 2        '標準   （10h/d～16h/d）
        Public Const HR03 As Integer = 3        '連続   （16h/d以上）

        Public Const NM_OPTAPP As String = "optApplication"
        Public Const NM_OPTDRV As String = "optDrivingUnit"
        Public Const NM_OPTRUN As String = "optRunningTime"
        Public Const NM_CHKUSE As String = "chkUseEnv"
        Public Const NM_TXTIDL As String = "txtNumberOfIdlers"
        Public Const NM_CHKUDL As String = "chkNumberOfIdlers"

    End Class

    Public Class RIB_FACT

        'ベルト運転位置の列挙型
        Public Const LESS As Integer = 1        'Inside
        Public Const MORE As Integer = 2        'Outside

        '適用
        Public Const AP01 As Integer = 1        'Light Duty
        Public Const AP02 As Integer = 2        'Medium Duty
        Public Const AP03 As Integer = 3        'Heavy Duty
        Public Const AP04 As Integer = 4        'Extra Heavy Duty

        '運転時間
        Public Const HR01 As Integer = 1        '＊＊短い（10h/d以下）
        Public Const HR02 As Integer = 2        '標準   （10h/d～16h/d）
        Public Const HR03 As Integer = 3        '連続   （16h/d以上）

        Public Const NM_OPTAPP As String = "optApplication"
        Public Const NM_OPTDRV As String = "optDrivingUnit"
        Public Const NM_OPTRUN As String = "optRunningTime"
        Public Const NM_CHKUSE As String = "chkUseEnv"
        Public Const NM_TXTIDL As String = "txtNumberOfIdlers"
        Public Const NM_CHKUDL As String = "chkNumberOfIdlers"

    End Class

    ' GT負荷率計算 最小歯数定数
    Public Class TG_MIN_IDL_THEETH
        ''' <summary>
        ''' Two thresholds, stored as Doubles holding whole numbers.
        ''' </summary>
        Public Const EP_MTGP8M As Double = 85  '8M最小
        Public Const EP_MTGP14M As Double = 190 '14M最小


    End Class

    ' GT負荷率計算 最小歯数EP_MTGP8Mの歯数
    Public Class TG_MINTEETH_EP_MTGP8M

        ''' <summary>
        ''' The 8M table has six steps. The 14M tooth table has five, the same count as the five rpm
        ''' limits in TG_RPM_EP_MTGP14M, where rpm falls from 2000 to 1200 as the step number rises.
        ''' </summary>
        Public Const LIMIT1 As Double = 22
        Public Const LIMIT2 As Double = 28
        Public Const LIMIT3 As Double = 29
        Public Const LIMIT4 As Double = 34
        Public Const LIMIT5 As Double = 40
        Public Const LIMIT6 As Double = 48

    End Class

    ' GT負荷率計算 最小歯数EP_MTGP14Mの歯数
    Public Class TG_MINTEETH_EP_MTGP14M

        Public Const LIMIT1 As Double = 28
        Public Const LIMIT2 As Double = 29
        Public Const LIMIT3 As Double = 30
        Public Const LIMIT4 As Double = 35
        Public Const LIMIT5 As Double = 39

    End Class

    ' GT負荷率計算 最小歯数EP_MTGP14Mのrpm
    Public Class TG_RPM_EP_MTGP14M

        Public Const LIMIT1 As Double = 2000
        Public Const LIMIT2 As Double = 1750
        Public Const LIMIT3 As Double = 1600
        Public Const LIMIT4 As Double = 1400
        Public Const LIMIT5 As Double = 1200

    End Class

    Public Class V_WARNING
        ''' <summary>
        ''' Warning thresholds for V and RIB, both Doubles.
        ''' </summary>
        Public Const REAR_ANGLE As Double = 130

    End Class

    Public Class RIB_WARNING
        Public Const REGULAR_TENSION As Double = 100

    End Class


    Public Class V_IMAGE
        ''' <summary>
        ''' Image file names. SGC names the same file as CLASSICAL, and SGU the same as SGI, so
        ''' replacing one of those images changes both entries.
        ''' </summary>
        Public Const CLASSICAL As String = "BELT_CLASSICAL.png"
        Public Const RED As String = "BELT_RED.png"
        Public Const SGI As String = "BELT_SGI_SGU.png"
        Public Const SGC As String = "BELT_CLASSICAL.png"
        Public Const SGU As String = "BELT_SGI_SGU.png"
        Public Const NARROW As String = "BELT_NARROW.png"
        Public Const MAXSTAR_RED As String = "BELT_MAXSTAR_RED.png"
        Public Const MAXSTAR_WED As String = "BELT_MAXSTAR_WED.png"
        Public Const SUPER_WED2 As String = "BELT_SUPER_WED2.png"
        Public Const E_POWER As String = "BELT_E_POWER.png"
        Public Const TRIPLEX As String = "BELT_TRIPLEX.png"
        Public Const NARROW_COG As String = "BELT_NARROW_COG.png"
        Public Const SUPREME As String = "BELT_SUPREME.png"
        Public Const MAXSTAR_EPX As String = "BELT_MAXSTAR_EPX.png"
        Public Const MAXSTAR_REDPLUS As String = "BELT_MAXSTAR_REDPLUS.png"       '20220616
        Public Const MAXSTAR_BLUEPLUS As String = "BELT_MAXSTAR_BLUEPLUS.png"     '20220721
        Public Const E_POWER_Notched As String = "BELT_e-POWER_Notched.png"      '20220915
        Public Const E_POWER_NX As String = "BELT_e-POWER_NX.png"                '20220915
        Public Const E_POWER_WEDGE As String = "BELT_e-POWER_WEDGE.png"          '20230120
    End Class

    Public Class RIB_IMAGE
        Public Const RIBSTAR As String = "BELT_RIBSTAR.png"
    End Class

    Public Class C_PATH
        ''' <summary>
        ''' Each path has a leading and a trailing slash, so a file name appends directly: IMAGE_V
        ''' &amp; V_IMAGE.RED gives "/Image/V_Belt/BELT_RED.png". MST_V and MST_RIB follow the same
        ''' shape; there is no TG master path.
        ''' </summary>
        Public Const IMAGE_TG As String = "/Image/GarneLor/"
        Public Const IMAGE_V As String = "/Image/V_Belt/"
        Public Const IMAGE_RIB As String = "/Image/RIB_Belt/"

        Public Const MST_V As String = "/Mst/V_Belt/"
        Public Const MST_RIB As String = "/Mst/RIB_Belt/"
    End Class

    Public Class V_BELT_SPEED
        ''' <summary>
        ''' Two speed thresholds, with LOW below HIGH.
        ''' </summary>
        Public Const LOW As Double = 30
        Public Const HIGH As Double = 35
    End Class

    Public Class CST_FS_TYPEID
        ''' <summary>
        ''' The FS type, spec, fabric and grade codes all start at 1. _ToothBack is its own code 4,
        ''' not _Tooth plus _Back (2 + 3 = 5), so these are not flags.
        ''' </summary>
        Public Const _OpenEnd As Integer = 1    ' エンドレス
        Public Const _Joined As Integer = 2 ' 継手
    End Class

    Public Class CST_FS_SPECID
        Public Const _Steel As Integer = 1 ' Steel Trac
        Public Const _Aramid As Integer = 2 ' Aramid Trac
    End Class

    Public Class CST_FabricID
        Public Const _None As Integer = 1   'なし
        Public Const _Tooth As Integer = 2  '歯側
        Public Const _Back As Integer = 3   '背面側
        Public Const _ToothBack As Integer = 4  '両面
    End Class

    Public Class CST_FS_GradeID
        Public Const _None As Integer = 1
    End Class

    Public Class FS_RECOMMENDGRID
        Public Const COL_INDEX As Integer = 10
        Public Const COL_PROFILEID As Integer = 14
        Public Const COL_GRADEID As Integer = 15
    End Class

    Public Enum CST_FS_APPLI
        ''' <summary>
        ''' CST_FS_APPLI and CST_FS_DESIGN number from 1, so an unassigned variable of either (0)
        ''' matches no member. CST_FS_YESNO does include 0, so its default is _NO.
        ''' </summary>
        POWER = 1 ' 動力伝達
        CONV = 2 ' 搬送
        LINEA = 3 ' 直進駆動
        OMEGA = 4 ' オメガ/歩行
        LIFTER = 5 ' リフター
    End Enum

    Public Enum CST_FS_DESIGN
        RATEDP = 1
        ACTUAL = 2
        MASS = 3
        MOMENT = 4
    End Enum

    Public Enum CST_FS_YESNO
        _NO = 0
        _YES = 1
    End Enum

    Public Enum CST_NUMCHECKID
        ''' <summary>
        ''' Three check modes, numbered 0 to 2.
        ''' </summary>
        _Num = 0
        _plus = 1
        _int = 2
    End Enum

    Public Enum SPRING_SETTING
        ''' <summary>
        ''' LOGICAL_TENSION is 0, so it is the value an unassigned SPRING_SETTING holds.
        ''' </summary>
        LOGICAL_TENSION = 0
        WITHOUT_SPRING = 1
        WITH_SPRING_LOGICAL_TENSION = 2
        WITH_SPRING_INIT_TENSION = 3
    End Enum

    Public Enum RIB_SPEC
        ''' <summary>
        ''' A single spec, 1. RIB_FORM numbers its three forms from 1.
        ''' </summary>
        RIBSTAR = 1
    End Enum

    Public Enum RIB_FORM
        RIB_J = 1
        RIB_PK = 2
        RIB_L = 3
    End Enum

    Public Enum V_SPEC

        ''' <summary>
        ''' Spec codes from 1 to 19 with no 0 member.
        ''' </summary>
        STANDARD = 1
        RED = 2
        SGC = 3
        SGI = 4
        SGU = 5
        NARROW = 6
        MAXSTAR_POWER = 7
        MAXSTAR_WEDGE = 8
        SUPER_WEDGE_2 = 9
        E_POWER_COG = 10
        TRIPLEX = 11
        NARROW_COG = 12
        SUPREME = 13
        MAXSTAR_POWER_EPX = 14
        MAXSTAR_REDPLUS = 15
        MAXSTAR_BLUEPLUS = 16
        E_POWER_Notched = 17
        E_POWER_NX = 18
        E_POWER_WEDGE = 19

    End Enum

    Public Enum V_FORM

        ''' <summary>
        ''' Each spec's forms restart at 1, so many members share a value: STD_A, RED_A, NAR_SPZ and
        ''' others are all 1, and STD_A = RED_A is True. A V_FORM value means something only
        ''' together with a V_SPEC. Turning a number back into a name (ToString or Enum.GetName)
        ''' returns one of the names with that value, not necessarily the one from the intended
        ''' group.
        ''' </summary>
        STD_A = 1
        STD_B = 2
        STD_C = 3
        STD_D = 4
        STD_E = 5

        RED_A = 1
        RED_B = 2
        RED_C = 3
        RED_D = 4
        RED_E = 5
        RED_M = 6


        SGC_A = 1
        SGC_B = 2
        SGC_C = 3
        SGC_D = 4
        SGC_E = 5
        SGC_M = 6

        SGI_A = 1
        SGI_B = 2
        SGI_C = 3
        SGI_D = 4
        SGI_E = 5
        SGI_Z = 6

        SGU_A = 1
        SGU_B = 2
        SGU_C = 3
        SGU_D = 4
        SGU_E = 5

        NAR_SPZ = 1
        NAR_SPA = 2
        NAR_SPB = 3
        NAR_SPC = 4

        MAX_POW_SPZ = 1
        MAX_POW_SPA = 2
        MAX_POW_SPB = 3
        MAX_POW_SPC = 4

        MAX_WED_3V = 1
        MAX_WED_5V = 2
        MAX_WED_8V = 3

        SUP_WED2_5V = 1
        SUP_WED2_8V = 2

        E_POW_AX = 1
        E_POW_BX = 2
        E_POW_CX = 3

        TRIP_AX = 1
        TRIP_BX = 2
        TRIP_CX = 3
        TRIP_ZX = 4

        NAR_COG_SPZX = 1
        NAR_COG_SPAX = 2
        NAR_COG_SPBX = 3
        NAR_COG_SPCX = 4

        SUPR_3VX = 1
        SUPR_5VX = 2

        ''' <summary>
        ''' This group runs from 1 to 9, the widest range in the enum.
        ''' </summary>
        MAX_EPX_3VX = 1
        MAX_EPX_5VX = 2
        MAX_EPX_SPZX = 3
        MAX_EPX_SPAX = 4
        MAX_EPX_SPBX = 5
        MAX_EPX_SPCX = 6
        MAX_EPX_AX = 7
        MAX_EPX_BX = 8
        MAX_EPX_CX = 9

        RED_PLUS_SPZ = 1     '20220616
        RED_PLUS_SPA = 2     '20220616
        RED_PLUS_SPB = 3     '20220616
        RED_PLUS_SPC = 4     '20220616

        BLUE_PLUS_SPB = 1    '20220721
        BLUE_PLUS_SPC = 2    '20220721

        E_POW_NOT_A = 1      '20220915
        E_POW_NOT_B = 2      '20220915
        E_POW_NOT_C = 3      '20220915
        E_POW_NOT_D = 4      '20220915

        E_POW_NX_AX = 1      '20220915
        E_POW_NX_BX = 2      '20220915

        E_POW_WED_3V = 1      '20230120フェーズ3
        E_POW_WED_5V = 2      '20230120フェーズ3
        E_POW_WED_8V = 3      '20230120フェーズ3

    End Enum

End Class
