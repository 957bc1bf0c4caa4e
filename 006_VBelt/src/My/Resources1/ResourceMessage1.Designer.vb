Option Strict On
Option Explicit On


Namespace My.Resources1
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class ResourceMessage1
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("V_Belt.ResourceMessage", GetType(ResourceMessage1).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property MSG_001() As String
            Get
                Return ResourceManager.GetString("MSG_001", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_001_1() As String
            Get
                Return ResourceManager.GetString("MSG_001_1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_002() As String
            Get
                Return ResourceManager.GetString("MSG_002", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_003() As String
            Get
                Return ResourceManager.GetString("MSG_003", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_004() As String
            Get
                Return ResourceManager.GetString("MSG_004", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_005() As String
            Get
                Return ResourceManager.GetString("MSG_005", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_005_1() As String
            Get
                Return ResourceManager.GetString("MSG_005_1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_006() As String
            Get
                Return ResourceManager.GetString("MSG_006", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_007() As String
            Get
                Return ResourceManager.GetString("MSG_007", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_008() As String
            Get
                Return ResourceManager.GetString("MSG_008", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_009() As String
            Get
                Return ResourceManager.GetString("MSG_009", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_010() As String
            Get
                Return ResourceManager.GetString("MSG_010", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_011() As String
            Get
                Return ResourceManager.GetString("MSG_011", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_012() As String
            Get
                Return ResourceManager.GetString("MSG_012", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_013() As String
            Get
                Return ResourceManager.GetString("MSG_013", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_014() As String
            Get
                Return ResourceManager.GetString("MSG_014", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_015() As String
            Get
                Return ResourceManager.GetString("MSG_015", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_016() As String
            Get
                Return ResourceManager.GetString("MSG_016", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_017() As String
            Get
                Return ResourceManager.GetString("MSG_017", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_018() As String
            Get
                Return ResourceManager.GetString("MSG_018", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_019() As String
            Get
                Return ResourceManager.GetString("MSG_019", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_020() As String
            Get
                Return ResourceManager.GetString("MSG_020", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_021() As String
            Get
                Return ResourceManager.GetString("MSG_021", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_022() As String
            Get
                Return ResourceManager.GetString("MSG_022", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_023() As String
            Get
                Return ResourceManager.GetString("MSG_023", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_024() As String
            Get
                Return ResourceManager.GetString("MSG_024", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_025() As String
            Get
                Return ResourceManager.GetString("MSG_025", resourceCulture)
            End Get
        End Property
        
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
        
        Friend Shared ReadOnly Property MSG_028() As String
            Get
                Return ResourceManager.GetString("MSG_028", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_029() As String
            Get
                Return ResourceManager.GetString("MSG_029", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_030() As String
            Get
                Return ResourceManager.GetString("MSG_030", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_031() As String
            Get
                Return ResourceManager.GetString("MSG_031", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_032() As String
            Get
                Return ResourceManager.GetString("MSG_032", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_033() As String
            Get
                Return ResourceManager.GetString("MSG_033", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_034() As String
            Get
                Return ResourceManager.GetString("MSG_034", resourceCulture)
            End Get
        End Property
        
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
        
        Friend Shared ReadOnly Property MSG_037() As String
            Get
                Return ResourceManager.GetString("MSG_037", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_038() As String
            Get
                Return ResourceManager.GetString("MSG_038", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_039() As String
            Get
                Return ResourceManager.GetString("MSG_039", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_040() As String
            Get
                Return ResourceManager.GetString("MSG_040", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_041() As String
            Get
                Return ResourceManager.GetString("MSG_041", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_042() As String
            Get
                Return ResourceManager.GetString("MSG_042", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_043() As String
            Get
                Return ResourceManager.GetString("MSG_043", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_044() As String
            Get
                Return ResourceManager.GetString("MSG_044", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_045() As String
            Get
                Return ResourceManager.GetString("MSG_045", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_046() As String
            Get
                Return ResourceManager.GetString("MSG_046", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_047() As String
            Get
                Return ResourceManager.GetString("MSG_047", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_048() As String
            Get
                Return ResourceManager.GetString("MSG_048", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_049() As String
            Get
                Return ResourceManager.GetString("MSG_049", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_050() As String
            Get
                Return ResourceManager.GetString("MSG_050", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_051() As String
            Get
                Return ResourceManager.GetString("MSG_051", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_052() As String
            Get
                Return ResourceManager.GetString("MSG_052", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_053() As String
            Get
                Return ResourceManager.GetString("MSG_053", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_054() As String
            Get
                Return ResourceManager.GetString("MSG_054", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_055() As String
            Get
                Return ResourceManager.GetString("MSG_055", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_056() As String
            Get
                Return ResourceManager.GetString("MSG_056", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_057() As String
            Get
                Return ResourceManager.GetString("MSG_057", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_058() As String
            Get
                Return ResourceManager.GetString("MSG_058", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_059() As String
            Get
                Return ResourceManager.GetString("MSG_059", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_060() As String
            Get
                Return ResourceManager.GetString("MSG_060", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_061() As String
            Get
                Return ResourceManager.GetString("MSG_061", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_064() As String
            Get
                Return ResourceManager.GetString("MSG_064", resourceCulture)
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
        
        Friend Shared ReadOnly Property MSG_VALUE_01() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_01", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_VALUE_02() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_02", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_VALUE_03() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_03", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_VALUE_04() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_04", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_VALUE_05() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_05", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_VALUE_06() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_06", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_VALUE_07() As String
            Get
                Return ResourceManager.GetString("MSG_VALUE_07", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResourceMessage() As String
            Get
                Return ResourceManager.GetString("ResourceMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResourceMessage_Designer() As String
            Get
                Return ResourceManager.GetString("ResourceMessage_Designer", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
