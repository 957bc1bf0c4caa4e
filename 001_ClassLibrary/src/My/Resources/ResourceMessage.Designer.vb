Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ResourceMessage
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ClassLibrary.ResourceMessage", GetType(ResourceMessage).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力データに必須項目が入力されていません。
        '''  \nA2に項目名を入力してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_001() As String
            Get
                Return ResourceManager.GetString("MSG_001", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Excel読込中にエラーが発生しました。
        '''  \nA2に項目名を入力してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_002() As String
            Get
                Return ResourceManager.GetString("MSG_002", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 必須セルに値がありません。
        '''  入力してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_003() As String
            Get
                Return ResourceManager.GetString("MSG_003", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 値が不正です。
        '''  再確認してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_004() As String
            Get
                Return ResourceManager.GetString("MSG_004", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Access接続エラーです。
        '''  [{0}]とAccessの接続を確認して下さい。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_005() As String
            Get
                Return ResourceManager.GetString("MSG_005", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 対象データがありません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_006() As String
            Get
                Return ResourceManager.GetString("MSG_006", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [{0}]をバックアップしてから削除しますか。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_007() As String
            Get
                Return ResourceManager.GetString("MSG_007", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [{0}]を削除しますか。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_008() As String
            Get
                Return ResourceManager.GetString("MSG_008", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to データが更新されました。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_009() As String
            Get
                Return ResourceManager.GetString("MSG_009", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to テーブル[{0}]は上書きされました。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_010() As String
            Get
                Return ResourceManager.GetString("MSG_010", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to テーブル[{0}]のバックアップに失敗しました。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_011() As String
            Get
                Return ResourceManager.GetString("MSG_011", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力データが不正です。
        '''[エラー] {0}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_012() As String
            Get
                Return ResourceManager.GetString("MSG_012", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力データに必須項目が入力されていません。
        '''[エラー] {0}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_013() As String
            Get
                Return ResourceManager.GetString("MSG_013", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力データ中に必須項目が存在しません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_014() As String
            Get
                Return ResourceManager.GetString("MSG_014", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to データ型が不正です。
        '''{0}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_015() As String
            Get
                Return ResourceManager.GetString("MSG_015", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 排出係数のテーブルに排出係数がありません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_016() As String
            Get
                Return ResourceManager.GetString("MSG_016", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 燃料の種類がテーブル中に存在しません。
        '''入力されている値を再度確認してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_017() As String
            Get
                Return ResourceManager.GetString("MSG_017", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 地域、規格が重複しているレコードがあります。
        '''入力されている値を確認してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_018() As String
            Get
                Return ResourceManager.GetString("MSG_018", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to シート数が不正です。シートは{0}枚必要
        '''入力されている値を確認してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_019() As String
            Get
                Return ResourceManager.GetString("MSG_019", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 更新されたデータはありません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_020() As String
            Get
                Return ResourceManager.GetString("MSG_020", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 新規データとして登録されたデータはありません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_021() As String
            Get
                Return ResourceManager.GetString("MSG_021", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 地区がテーブル中に存在しません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_022() As String
            Get
                Return ResourceManager.GetString("MSG_022", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 地域NOがテーブル中に存在しません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_023() As String
            Get
                Return ResourceManager.GetString("MSG_023", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 地域統合テーブル中の地区がファイル中に存在しません。
        '''[地区コード] {0}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_024() As String
            Get
                Return ResourceManager.GetString("MSG_024", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 重複したデータは登録されません。
        '''[地区名] {0}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_025() As String
            Get
                Return ResourceManager.GetString("MSG_025", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 地域統合テーブル中の地区がファイル中に存在しません。
        '''[エラー] {0}
        '''[地区コード] {1}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_026() As String
            Get
                Return ResourceManager.GetString("MSG_026", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_027() As String
            Get
                Return ResourceManager.GetString("MSG_027", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力データが見つかりません。
        '''[エラー] {0}
        '''[品種] {1}  [規格] {2}  [形] {3}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_028() As String
            Get
                Return ResourceManager.GetString("MSG_028", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力対象ファイルの保護が解除されていません。
        '''[エラー] {0}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_029() As String
            Get
                Return ResourceManager.GetString("MSG_029", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 種類統合テーブル中に存在する種類が、
        '''ファイル中に存在しません。
        '''[エラー] {0}
        '''[品種名 (templat)] {1}  [形名 (templat)] {2}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_030() As String
            Get
                Return ResourceManager.GetString("MSG_030", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 必要数量が0以下となっています。
        '''[エラー] {0}  [必要数量] {1}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_031() As String
            Get
                Return ResourceManager.GetString("MSG_031", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 脱穀 / 準脱穀に対応しているにもかかわらず
        '''脱穀需要量、準脱穀需要量が入力されていません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_032() As String
            Get
                Return ResourceManager.GetString("MSG_032", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 未対応情報です。
        '''[品種] {0}  [規格] {1}  [形] {2}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_033() As String
            Get
                Return ResourceManager.GetString("MSG_033", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 都道府県中に存在しない県名が、地域統合テーブルに存在します。
        '''[地区コード] {0}  [エラー] {1}  [県名] {2}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_034() As String
            Get
                Return ResourceManager.GetString("MSG_034", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 地域統合テーブル中の都道府県が、
        '''ファイル中に存在しません。
        '''[エラー] {0}
        '''[品種名 (templat)] {1}  [形名 (templat)] {2}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_035() As String
            Get
                Return ResourceManager.GetString("MSG_035", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_036() As String
            Get
                Return ResourceManager.GetString("MSG_036", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 実行時に例外が発生しました。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_037() As String
            Get
                Return ResourceManager.GetString("MSG_037", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 計算結果に不足があります。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_038() As String
            Get
                Return ResourceManager.GetString("MSG_038", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 比較データが不足しています。
        '''[都道府県] {0}  [品目] {1}  [規格] {2}  [形] {3}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_039() As String
            Get
                Return ResourceManager.GetString("MSG_039", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 規格には(調製済も)が存在するにもかかわらず、
        '''比較データテーブルに(調製済も)の比較データが存在しません。
        '''[規格ID] {0}  [適用期間] {1}〜{2}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_040() As String
            Get
                Return ResourceManager.GetString("MSG_040", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 適用範囲の 行番号日付 が不正です。
        '''[該当地域001-047の中に入力されている適用範囲の上限の 行番号 が 開始行番号 と等しいデータがあります。
        '''[エラー] 上限が開始より小さい  [開始行番号] ({0})  [上限] ({1}).
        '''</summary>
        Friend Shared ReadOnly Property MSG_041() As String
            Get
                Return ResourceManager.GetString("MSG_041", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 地域No.の適応範囲が一致しなかった為、適用係数が正しく入力されず、データに不足が発生しました。
        '''[エラー]  [都道府県名] {0} のうちいずれかの県に存在する地域No.が不正な為、対象品目に対する適用係数の取得に失敗しました。
        '''[地域No.上限] {1}  [地域No.上限] {2}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_042() As String
            Get
                Return ResourceManager.GetString("MSG_042", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to アプリケーション側のデータに不整合が発生しています。
        '''[エラー]  [品種] {0}  [規格] {1}  [形] {2}  [区分] {3}{4}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_057() As String
            Get
                Return ResourceManager.GetString("MSG_057", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_Asterisk() As String
            Get
                Return ResourceManager.GetString("MSG_Asterisk", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_Error() As String
            Get
                Return ResourceManager.GetString("MSG_Error", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_Question() As String
            Get
                Return ResourceManager.GetString("MSG_Question", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 値が正しくありません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_VALUE_01() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_01", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力されていない必須項目があります。
        '''[項目名] {0}.
        '''</summary>
        Friend Shared ReadOnly Property MSG_VALUE_02() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_02", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [{0}]が見つかりません。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_VALUE_03() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_03", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [{0}]が重複しています。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_VALUE_04() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_04", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [{0}]が見つかりませんでした。
        '''[{1}]に入力されている値を確認してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_VALUE_05() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_05", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [{0}]の存在が複数あります。
        '''[{1}]に入力されている値を確認してください。.
        '''</summary>
        Friend Shared ReadOnly Property MSG_VALUE_06() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_06", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
