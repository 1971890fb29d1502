Imports System.Reflection

' Windows Forms under Mono wants one UI thread: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: 後片付け>

''' <summary>
''' After each test the windows it left are disposed and 文書フォーム管理クラス forgets them, so the next
''' test starts as the program does, with no document window.
''' </summary>
<AttributeUsage(AttributeTargets.Assembly)>
Public NotInheritable Class 後片付けAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Public Overrides Sub After(ByVal methodUnderTest As MethodInfo)
        Dim リスト = CType(GetType(文書.文書フォーム管理クラス).GetField("文書フォームリスト", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), List(Of 文書.文書フォーム))
        For Each フォーム In Application.OpenForms.Cast(Of Form)().Concat(リスト).ToArray()
            フォーム.Dispose()
        Next
        リスト.Clear()
    End Sub

End Class
