Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ResourcePrint
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("V_Belt.ResourcePrint", GetType(ResourcePrint).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Friend Shared ReadOnly Property Astah() As String
            Get
                Return ResourceManager.GetString("Astah", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Calculated() As String
            Get
                Return ResourceManager.GetString("Calculated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalculatedWith() As String
            Get
                Return ResourceManager.GetString("CalculatedWith", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DrivingUnit01() As String
            Get
                Return ResourceManager.GetString("DrivingUnit01", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DrivingUnit02() As String
            Get
                Return ResourceManager.GetString("DrivingUnit02", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Idler01() As String
            Get
                Return ResourceManager.GetString("Idler01", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Idler02() As String
            Get
                Return ResourceManager.GetString("Idler02", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Idler03() As String
            Get
                Return ResourceManager.GetString("Idler03", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Idler04() As String
            Get
                Return ResourceManager.GetString("Idler04", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InitialWith() As String
            Get
                Return ResourceManager.GetString("InitialWith", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LoadInputMethod1() As String
            Get
                Return ResourceManager.GetString("LoadInputMethod1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LoadInputMethod2() As String
            Get
                Return ResourceManager.GetString("LoadInputMethod2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportTemplateA4() As String
            Get
                Return ResourceManager.GetString("ReportTemplateA4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportTemplateLetter() As String
            Get
                Return ResourceManager.GetString("ReportTemplateLetter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RunningTime() As String
            Get
                Return ResourceManager.GetString("RunningTime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RunningTime01() As String
            Get
                Return ResourceManager.GetString("RunningTime01", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RunningTime02() As String
            Get
                Return ResourceManager.GetString("RunningTime02", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RunningTime03() As String
            Get
                Return ResourceManager.GetString("RunningTime03", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SpringNo() As String
            Get
                Return ResourceManager.GetString("SpringNo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Terminate() As String
            Get
                Return ResourceManager.GetString("Terminate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UseEnv() As String
            Get
                Return ResourceManager.GetString("UseEnv", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UseEnv01() As String
            Get
                Return ResourceManager.GetString("UseEnv01", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UseEnv02() As String
            Get
                Return ResourceManager.GetString("UseEnv02", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UseEnv03() As String
            Get
                Return ResourceManager.GetString("UseEnv03", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UseEnv04() As String
            Get
                Return ResourceManager.GetString("UseEnv04", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UseEnv05() As String
            Get
                Return ResourceManager.GetString("UseEnv05", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WithoutSpring() As String
            Get
                Return ResourceManager.GetString("WithoutSpring", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
