Option Strict On
Option Explicit On

Namespace App.Resources

    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class ResourceStrings

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property Manager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("My.Resources.资源", GetType(ResourceStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  使用此强类型资源类，为所有资源查找
        '''  重写当前线程的 CurrentUICulture 属性。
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

        '''<summary>
        '''  查找 System.Byte[] 类型的本地化资源。
        '''</summary>
        Friend Shared Function Form2() As Byte()
            Dim obj As Object = Manager.GetObject("Form2", resourceCulture)
            Return CType(obj, Byte())
        End Function

        '''<summary>
        '''  查找 System.Byte[] 类型的本地化资源。
        '''</summary>
        Friend Shared Function ReadFile() As Byte()
            Dim obj As Object = Manager.GetObject("ReadFile", resourceCulture)
            Return CType(obj, Byte())
        End Function

        '''<summary>
        '''  查找 System.Byte[] 类型的本地化资源。
        '''</summary>
        Friend Shared Function 软星科技图片() As Byte()
            Dim obj As Object = Manager.GetObject("软星科技图片", resourceCulture)
            Return CType(obj, Byte())
        End Function

        '''<summary>
        '''  查找 System.IO.UnmanagedMemoryStream 类型的本地化资源。
        '''</summary>
        Friend Shared Function Senabuy() As System.IO.UnmanagedMemoryStream
            Return Manager.GetStream("Senabuy", resourceCulture)
        End Function

        '''<summary>
        '''  查找 System.IO.UnmanagedMemoryStream 类型的本地化资源。
        '''</summary>
        Friend Shared Function Senabuy2() As System.IO.UnmanagedMemoryStream
            Return Manager.GetStream("Senabuy2", resourceCulture)
        End Function
    End Class
End Namespace
