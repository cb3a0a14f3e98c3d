<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 通过反射调用控件的受保护事件方法（OnClick、OnKeyDown 等），与用户操作走同一条处理路径。
''' </summary>
Module 测试助手
    ''' <summary>
    ''' The method is looked up by the argument's runtime type, so one helper serves OnClick,
    ''' OnMouseClick and the others.
    ''' </summary>
    Sub 调用(ByVal 对象 As Object, ByVal 方法 As String, ByVal 参数 As Object)
        对象.GetType().GetMethod(方法, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {参数.GetType()}, Nothing).Invoke(对象, {参数})
    End Sub

    ''' <summary>
    ''' 像用户那样从主窗口的右键菜单打开窗口，返回新打开的那个。
    ''' </summary>
    Function 从菜单打开(Of T As Form)(ByVal 菜单项 As ToolStripMenuItem) As T
        菜单项.PerformClick()
        ' Assumes the newest form of type T is the last one in OpenForms.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function
End Module
