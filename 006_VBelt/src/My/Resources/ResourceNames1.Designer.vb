Namespace My.Resources

    '''<summary>
    '''  既定で、ロケール固有でない、大文字と小文字を区別した文字列の強類型指定ルックアップ クラス。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ResourceNames1


        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("V_Belt.ResourceNames1", GetType(ResourceNames1).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  現在のスレッドの CurrentUICulture プロパティをすべての
        '''  リソース検索で使用する CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property btnCalculation_1() As String
            Get
                Return ResourceManager.GetString("btnCalculation_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCalculation_2() As String
            Get
                Return ResourceManager.GetString("btnCalculation_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cboForm_0() As String
            Get
                Return ResourceManager.GetString("cboForm_0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cboRotation_1() As String
            Get
                Return ResourceManager.GetString("cboRotation_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cboRotation_2() As String
            Get
                Return ResourceManager.GetString("cboRotation_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cboSpec_0() As String
            Get
                Return ResourceManager.GetString("cboSpec_0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cboType_1() As String
            Get
                Return ResourceManager.GetString("cboType_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cboType_2() As String
            Get
                Return ResourceManager.GetString("cboType_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_00() As String
            Get
                Return ResourceManager.GetString("DataGridView6_00", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_01() As String
            Get
                Return ResourceManager.GetString("DataGridView6_01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_02() As String
            Get
                Return ResourceManager.GetString("DataGridView6_02", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_03() As String
            Get
                Return ResourceManager.GetString("DataGridView6_03", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_04() As String
            Get
                Return ResourceManager.GetString("DataGridView6_04", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_05() As String
            Get
                Return ResourceManager.GetString("DataGridView6_05", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_06() As String
            Get
                Return ResourceManager.GetString("DataGridView6_06", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_07() As String
            Get
                Return ResourceManager.GetString("DataGridView6_07", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_08() As String
            Get
                Return ResourceManager.GetString("DataGridView6_08", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_09() As String
            Get
                Return ResourceManager.GetString("DataGridView6_09", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_10() As String
            Get
                Return ResourceManager.GetString("DataGridView6_10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_11() As String
            Get
                Return ResourceManager.GetString("DataGridView6_11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_12() As String
            Get
                Return ResourceManager.GetString("DataGridView6_12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_13() As String
            Get
                Return ResourceManager.GetString("DataGridView6_13", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_14() As String
            Get
                Return ResourceManager.GetString("DataGridView6_14", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_15() As String
            Get
                Return ResourceManager.GetString("DataGridView6_15", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DataGridView6_16() As String
            Get
                Return ResourceManager.GetString("DataGridView6_16", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileOpenDialogTitle() As String
            Get
                Return ResourceManager.GetString("FileOpenDialogTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileSaveDialogFilter() As String
            Get
                Return ResourceManager.GetString("FileSaveDialogFilter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileSaveDialogTitle() As String
            Get
                Return ResourceManager.GetString("FileSaveDialogTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_00() As String
            Get
                Return ResourceManager.GetString("grdLayout_00", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_01() As String
            Get
                Return ResourceManager.GetString("grdLayout_01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_02() As String
            Get
                Return ResourceManager.GetString("grdLayout_02", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_03() As String
            Get
                Return ResourceManager.GetString("grdLayout_03", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_03_1() As String
            Get
                Return ResourceManager.GetString("grdLayout_03_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_03_2() As String
            Get
                Return ResourceManager.GetString("grdLayout_03_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_04() As String
            Get
                Return ResourceManager.GetString("grdLayout_04", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_05() As String
            Get
                Return ResourceManager.GetString("grdLayout_05", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_05_1() As String
            Get
                Return ResourceManager.GetString("grdLayout_05_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_06() As String
            Get
                Return ResourceManager.GetString("grdLayout_06", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLayout_07() As String
            Get
                Return ResourceManager.GetString("grdLayout_07", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_00() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_00", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_01() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_02() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_02", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_03() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_03", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_03_1() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_03_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_03_2() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_03_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_04() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_04", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_05() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_05", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_05_1() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_05_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_06() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_06", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdLCLayout_07() As String
            Get
                Return ResourceManager.GetString("grdLCLayout_07", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdRecommnd_0() As String
            Get
                Return ResourceManager.GetString("grdRecommnd_0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdRecommnd_1() As String
            Get
                Return ResourceManager.GetString("grdRecommnd_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdRecommnd_2() As String
            Get
                Return ResourceManager.GetString("grdRecommnd_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdRecommnd_3() As String
            Get
                Return ResourceManager.GetString("grdRecommnd_3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdRecommnd_3_1() As String
            Get
                Return ResourceManager.GetString("grdRecommnd_3_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdRecommnd_4() As String
            Get
                Return ResourceManager.GetString("grdRecommnd_4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdRecommnd_5() As String
            Get
                Return ResourceManager.GetString("grdRecommnd_5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdRecommnd_6() As String
            Get
                Return ResourceManager.GetString("grdRecommnd_6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdTransmission_01() As String
            Get
                Return ResourceManager.GetString("grdTransmission_01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdTransmission_02() As String
            Get
                Return ResourceManager.GetString("grdTransmission_02", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdTransmission_03() As String
            Get
                Return ResourceManager.GetString("grdTransmission_03", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdTransmission_04() As String
            Get
                Return ResourceManager.GetString("grdTransmission_04", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdTransmission_05() As String
            Get
                Return ResourceManager.GetString("grdTransmission_05", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdTransmission_06() As String
            Get
                Return ResourceManager.GetString("grdTransmission_06", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grdTransmission_1() As String
            Get
                Return ResourceManager.GetString("grdTransmission_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InputMode_Actual() As String
            Get
                Return ResourceManager.GetString("InputMode_Actual", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InputMode_Motor() As String
            Get
                Return ResourceManager.GetString("InputMode_Motor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Layout_ToolTip_01() As String
            Get
                Return ResourceManager.GetString("Layout_ToolTip_01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCondCount() As String
            Get
                Return ResourceManager.GetString("lblCondCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LCAngle() As String
            Get
                Return ResourceManager.GetString("LCAngle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ManualPDF() As String
            Get
                Return ResourceManager.GetString("ManualPDF", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaperSize() As String
            Get
                Return ResourceManager.GetString("PaperSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaperSize_1() As String
            Get
                Return ResourceManager.GetString("PaperSize_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaperSize_2() As String
            Get
                Return ResourceManager.GetString("PaperSize_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PdfSaveDialogFilter() As String
            Get
                Return ResourceManager.GetString("PdfSaveDialogFilter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PerOne() As String
            Get
                Return ResourceManager.GetString("PerOne", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_Available() As String
            Get
                Return ResourceManager.GetString("Print_Available", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_Foot() As String
            Get
                Return ResourceManager.GetString("Print_Foot", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_NotAvailable() As String
            Get
                Return ResourceManager.GetString("Print_NotAvailable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrintLang_1() As String
            Get
                Return ResourceManager.GetString("PrintLang_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrintLang_2() As String
            Get
                Return ResourceManager.GetString("PrintLang_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrintLanguage() As String
            Get
                Return ResourceManager.GetString("PrintLanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Product_BluePlus() As String
            Get
                Return ResourceManager.GetString("Product_BluePlus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Product_EPX() As String
            Get
                Return ResourceManager.GetString("Product_EPX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Product_EPX_C() As String
            Get
                Return ResourceManager.GetString("Product_EPX_C", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Product_Jp() As String
            Get
                Return ResourceManager.GetString("Product_Jp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Product_NX() As String
            Get
                Return ResourceManager.GetString("Product_NX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Product_Other() As String
            Get
                Return ResourceManager.GetString("Product_Other", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Product_RedPlus() As String
            Get
                Return ResourceManager.GetString("Product_RedPlus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Product_Table() As String
            Get
                Return ResourceManager.GetString("Product_Table", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SpecName() As String
            Get
                Return ResourceManager.GetString("SpecName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V_Belt_arpm() As String
            Get
                Return ResourceManager.GetString("V_Belt_arpm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V_Belt_din() As String
            Get
                Return ResourceManager.GetString("V_Belt_din", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V_Belt_euro() As String
            Get
                Return ResourceManager.GetString("V_Belt_euro", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V_Belt_jis() As String
            Get
                Return ResourceManager.GetString("V_Belt_jis", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V_Belt_jp() As String
            Get
                Return ResourceManager.GetString("V_Belt_jp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V_Belt_nam() As String
            Get
                Return ResourceManager.GetString("V_Belt_nam", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V_Fact() As String
            Get
                Return ResourceManager.GetString("V_Fact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VBeltTitle() As String
            Get
                Return ResourceManager.GetString("VBeltTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabInput() As String
            Get
                Return ResourceManager.GetString("tabInput", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabRecommend() As String
            Get
                Return ResourceManager.GetString("tabRecommend", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabLayout() As String
            Get
                Return ResourceManager.GetString("tabLayout", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabResult() As String
            Get
                Return ResourceManager.GetString("tabResult", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabLayoutDesign() As String
            Get
                Return ResourceManager.GetString("tabLayoutDesign", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnOpen() As String
            Get
                Return ResourceManager.GetString("btnOpen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSave() As String
            Get
                Return ResourceManager.GetString("btnSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnHelp() As String
            Get
                Return ResourceManager.GetString("btnHelp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnMenu() As String
            Get
                Return ResourceManager.GetString("btnMenu", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnExit() As String
            Get
                Return ResourceManager.GetString("btnExit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblForm() As String
            Get
                Return ResourceManager.GetString("lblForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblRotation() As String
            Get
                Return ResourceManager.GetString("lblRotation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblPulleyCount() As String
            Get
                Return ResourceManager.GetString("lblPulleyCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblPowerUnit() As String
            Get
                Return ResourceManager.GetString("lblPowerUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServiceFactor() As String
            Get
                Return ResourceManager.GetString("ServiceFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnServiceFactor() As String
            Get
                Return ResourceManager.GetString("btnServiceFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSelect() As String
            Get
                Return ResourceManager.GetString("btnSelect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblStdBelt() As String
            Get
                Return ResourceManager.GetString("lblStdBelt", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblMovePulley() As String
            Get
                Return ResourceManager.GetString("lblMovePulley", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property optLinear() As String
            Get
                Return ResourceManager.GetString("optLinear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property optRotational() As String
            Get
                Return ResourceManager.GetString("optRotational", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkSpring() As String
            Get
                Return ResourceManager.GetString("chkSpring", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnAdjust() As String
            Get
                Return ResourceManager.GetString("btnAdjust", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PlusSpring() As String
            Get
                Return ResourceManager.GetString("PlusSpring", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblInitTension() As String
            Get
                Return ResourceManager.GetString("lblInitTension", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnPrint() As String
            Get
                Return ResourceManager.GetString("btnPrint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InstalAllow() As String
            Get
                Return ResourceManager.GetString("InstalAllow", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblUseMachine() As String
            Get
                Return ResourceManager.GetString("lblUseMachine", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblApplication() As String
            Get
                Return ResourceManager.GetString("lblApplication", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpDrivingUnit() As String
            Get
                Return ResourceManager.GetString("grpDrivingUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpIdlers() As String
            Get
                Return ResourceManager.GetString("grpIdlers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnOK() As String
            Get
                Return ResourceManager.GetString("btnOK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCancel() As String
            Get
                Return ResourceManager.GetString("btnCancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCustomer() As String
            Get
                Return ResourceManager.GetString("lblCustomer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblTitle() As String
            Get
                Return ResourceManager.GetString("lblTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblDocNumber() As String
            Get
                Return ResourceManager.GetString("lblDocNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnClear() As String
            Get
                Return ResourceManager.GetString("btnClear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnReturn() As String
            Get
                Return ResourceManager.GetString("btnReturn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PleaseWait() As String
            Get
                Return ResourceManager.GetString("PleaseWait", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
