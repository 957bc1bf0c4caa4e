Namespace My.Resources
    
    '''<summary>
    '''  用于查找本地化的字符串等的强类型资源类
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")>  _
    Public Class UseMachine
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("V_Belt.UseMachine", GetType(UseMachine).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  使用此强类型资源类，为所有资源查找
        '''  重写当前线程的 CurrentUICulture 属性。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Application01() As String
            Get
                Return ResourceManager.GetString("Application01", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Application02() As String
            Get
                Return ResourceManager.GetString("Application02", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Application03() As String
            Get
                Return ResourceManager.GetString("Application03", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Application04() As String
            Get
                Return ResourceManager.GetString("Application04", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine01() As String
            Get
                Return ResourceManager.GetString("UseMachine01", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine02() As String
            Get
                Return ResourceManager.GetString("UseMachine02", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine03() As String
            Get
                Return ResourceManager.GetString("UseMachine03", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine04() As String
            Get
                Return ResourceManager.GetString("UseMachine04", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine05() As String
            Get
                Return ResourceManager.GetString("UseMachine05", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine06() As String
            Get
                Return ResourceManager.GetString("UseMachine06", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine07() As String
            Get
                Return ResourceManager.GetString("UseMachine07", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine08() As String
            Get
                Return ResourceManager.GetString("UseMachine08", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine09() As String
            Get
                Return ResourceManager.GetString("UseMachine09", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine10() As String
            Get
                Return ResourceManager.GetString("UseMachine10", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine11() As String
            Get
                Return ResourceManager.GetString("UseMachine11", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine12() As String
            Get
                Return ResourceManager.GetString("UseMachine12", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine13() As String
            Get
                Return ResourceManager.GetString("UseMachine13", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine14() As String
            Get
                Return ResourceManager.GetString("UseMachine14", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine15() As String
            Get
                Return ResourceManager.GetString("UseMachine15", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine16() As String
            Get
                Return ResourceManager.GetString("UseMachine16", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine17() As String
            Get
                Return ResourceManager.GetString("UseMachine17", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine18() As String
            Get
                Return ResourceManager.GetString("UseMachine18", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine19() As String
            Get
                Return ResourceManager.GetString("UseMachine19", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine20() As String
            Get
                Return ResourceManager.GetString("UseMachine20", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine21() As String
            Get
                Return ResourceManager.GetString("UseMachine21", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine22() As String
            Get
                Return ResourceManager.GetString("UseMachine22", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine23() As String
            Get
                Return ResourceManager.GetString("UseMachine23", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine24() As String
            Get
                Return ResourceManager.GetString("UseMachine24", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine25() As String
            Get
                Return ResourceManager.GetString("UseMachine25", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine26() As String
            Get
                Return ResourceManager.GetString("UseMachine26", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine27() As String
            Get
                Return ResourceManager.GetString("UseMachine27", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine28() As String
            Get
                Return ResourceManager.GetString("UseMachine28", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine29() As String
            Get
                Return ResourceManager.GetString("UseMachine29", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine30() As String
            Get
                Return ResourceManager.GetString("UseMachine30", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine31() As String
            Get
                Return ResourceManager.GetString("UseMachine31", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine32() As String
            Get
                Return ResourceManager.GetString("UseMachine32", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine33() As String
            Get
                Return ResourceManager.GetString("UseMachine33", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine35() As String
            Get
                Return ResourceManager.GetString("UseMachine35", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine36() As String
            Get
                Return ResourceManager.GetString("UseMachine36", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine37() As String
            Get
                Return ResourceManager.GetString("UseMachine37", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine38() As String
            Get
                Return ResourceManager.GetString("UseMachine38", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine39() As String
            Get
                Return ResourceManager.GetString("UseMachine39", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine40() As String
            Get
                Return ResourceManager.GetString("UseMachine40", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine41() As String
            Get
                Return ResourceManager.GetString("UseMachine41", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine42() As String
            Get
                Return ResourceManager.GetString("UseMachine42", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine43() As String
            Get
                Return ResourceManager.GetString("UseMachine43", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine44() As String
            Get
                Return ResourceManager.GetString("UseMachine44", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine45() As String
            Get
                Return ResourceManager.GetString("UseMachine45", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine46() As String
            Get
                Return ResourceManager.GetString("UseMachine46", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine47() As String
            Get
                Return ResourceManager.GetString("UseMachine47", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine48() As String
            Get
                Return ResourceManager.GetString("UseMachine48", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine49() As String
            Get
                Return ResourceManager.GetString("UseMachine49", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachine50() As String
            Get
                Return ResourceManager.GetString("UseMachine50", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC01() As String
            Get
                Return ResourceManager.GetString("UseMachineC01", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC02() As String
            Get
                Return ResourceManager.GetString("UseMachineC02", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC03() As String
            Get
                Return ResourceManager.GetString("UseMachineC03", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC04() As String
            Get
                Return ResourceManager.GetString("UseMachineC04", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC05() As String
            Get
                Return ResourceManager.GetString("UseMachineC05", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC06() As String
            Get
                Return ResourceManager.GetString("UseMachineC06", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC07() As String
            Get
                Return ResourceManager.GetString("UseMachineC07", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC08() As String
            Get
                Return ResourceManager.GetString("UseMachineC08", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC09() As String
            Get
                Return ResourceManager.GetString("UseMachineC09", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC10() As String
            Get
                Return ResourceManager.GetString("UseMachineC10", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC11() As String
            Get
                Return ResourceManager.GetString("UseMachineC11", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC12() As String
            Get
                Return ResourceManager.GetString("UseMachineC12", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC13() As String
            Get
                Return ResourceManager.GetString("UseMachineC13", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC14() As String
            Get
                Return ResourceManager.GetString("UseMachineC14", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC15() As String
            Get
                Return ResourceManager.GetString("UseMachineC15", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC16() As String
            Get
                Return ResourceManager.GetString("UseMachineC16", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC17() As String
            Get
                Return ResourceManager.GetString("UseMachineC17", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC18() As String
            Get
                Return ResourceManager.GetString("UseMachineC18", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC19() As String
            Get
                Return ResourceManager.GetString("UseMachineC19", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC20() As String
            Get
                Return ResourceManager.GetString("UseMachineC20", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC21() As String
            Get
                Return ResourceManager.GetString("UseMachineC21", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC22() As String
            Get
                Return ResourceManager.GetString("UseMachineC22", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC23() As String
            Get
                Return ResourceManager.GetString("UseMachineC23", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC24() As String
            Get
                Return ResourceManager.GetString("UseMachineC24", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC25() As String
            Get
                Return ResourceManager.GetString("UseMachineC25", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC26() As String
            Get
                Return ResourceManager.GetString("UseMachineC26", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC27() As String
            Get
                Return ResourceManager.GetString("UseMachineC27", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC28() As String
            Get
                Return ResourceManager.GetString("UseMachineC28", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC29() As String
            Get
                Return ResourceManager.GetString("UseMachineC29", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC30() As String
            Get
                Return ResourceManager.GetString("UseMachineC30", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC31() As String
            Get
                Return ResourceManager.GetString("UseMachineC31", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC32() As String
            Get
                Return ResourceManager.GetString("UseMachineC32", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC33() As String
            Get
                Return ResourceManager.GetString("UseMachineC33", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC34() As String
            Get
                Return ResourceManager.GetString("UseMachineC34", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC35() As String
            Get
                Return ResourceManager.GetString("UseMachineC35", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC36() As String
            Get
                Return ResourceManager.GetString("UseMachineC36", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC37() As String
            Get
                Return ResourceManager.GetString("UseMachineC37", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC38() As String
            Get
                Return ResourceManager.GetString("UseMachineC38", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC39() As String
            Get
                Return ResourceManager.GetString("UseMachineC39", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC40() As String
            Get
                Return ResourceManager.GetString("UseMachineC40", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC41() As String
            Get
                Return ResourceManager.GetString("UseMachineC41", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC42() As String
            Get
                Return ResourceManager.GetString("UseMachineC42", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC43() As String
            Get
                Return ResourceManager.GetString("UseMachineC43", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC44() As String
            Get
                Return ResourceManager.GetString("UseMachineC44", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC45() As String
            Get
                Return ResourceManager.GetString("UseMachineC45", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC46() As String
            Get
                Return ResourceManager.GetString("UseMachineC46", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC47() As String
            Get
                Return ResourceManager.GetString("UseMachineC47", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC48() As String
            Get
                Return ResourceManager.GetString("UseMachineC48", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC49() As String
            Get
                Return ResourceManager.GetString("UseMachineC49", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UseMachineC50() As String
            Get
                Return ResourceManager.GetString("UseMachineC50", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
