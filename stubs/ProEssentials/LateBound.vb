' A plain stand-in for Gigasoft ProEssentials, a renderer that is not rebuilt: how a chart answers
' late-bound calls (CallByName) whose member names match none of its members. The Visual Basic late
' binder hands such a call to the chart's meta object; members the chart has are bound as usual,
' any other name reaches an object that holds whatever is set on it, so the call never stops the
' program and a value set can be read back.
Imports System.Dynamic
Imports System.Linq.Expressions
Imports System.Reflection

Namespace Gigasoft.ProEssentials

    Partial Public MustInherit Class PeChartControl
        Implements IDynamicMetaObjectProvider

        Private ReadOnly unnamed As New HeldMembers

        ''' <summary>The object held under a name the chart has no member for.</summary>
        Friend Function UnnamedMember(name As String) As Object
            Return unnamed.Member(name)
        End Function

        Private Function GetMetaObject(parameter As Expression) As DynamicMetaObject Implements IDynamicMetaObjectProvider.GetMetaObject
            Return New ChartMeta(parameter, Me)
        End Function

        ''' <summary>Binds a name the chart type has (any case) as the late binder always does, and
        ''' any other name, read or called without arguments, to UnnamedMember.</summary>
        Private NotInheritable Class ChartMeta
            Inherits DynamicMetaObject

            Public Sub New(expression As Expression, value As Object)
                MyBase.New(expression, BindingRestrictions.Empty, value)
            End Sub

            Private Function Has(name As String) As Boolean
                Return LimitType.GetMember(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.IgnoreCase).Length > 0
            End Function

            Private Function Unnamed(name As String) As DynamicMetaObject
                Dim chart = Expression.Convert(Me.Expression, GetType(PeChartControl))
                Dim method = GetType(PeChartControl).GetMethod("UnnamedMember", BindingFlags.NonPublic Or BindingFlags.Instance)
                Return New DynamicMetaObject(Expression.Call(chart, method, Expression.Constant(name)),
                                             BindingRestrictions.GetTypeRestriction(Me.Expression, LimitType))
            End Function

            Public Overrides Function BindGetMember(binder As GetMemberBinder) As DynamicMetaObject
                If Has(binder.Name) Then Return binder.FallbackGetMember(Me)
                Return Unnamed(binder.Name)
            End Function

            Public Overrides Function BindInvokeMember(binder As InvokeMemberBinder, args() As DynamicMetaObject) As DynamicMetaObject
                If Has(binder.Name) OrElse args.Length > 0 Then Return binder.FallbackInvokeMember(Me, args)
                Return Unnamed(binder.Name)
            End Function
        End Class
    End Class

    ''' <summary>Members by name, as set: reading or calling a name never set gives a new HeldMembers
    ''' kept under that name; indexed values are held by their indices.</summary>
    Friend NotInheritable Class HeldMembers
        Inherits DynamicObject

        Private ReadOnly held As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Function Member(name As String) As Object
            Dim value As Object = Nothing
            If Not held.TryGetValue(name, value) Then
                value = New HeldMembers
                held(name) = value
            End If
            Return value
        End Function

        Private Shared Function IndexName(indexes() As Object) As String
            Return "(" & String.Join(",", indexes) & ")"
        End Function

        Public Overrides Function TryGetMember(binder As GetMemberBinder, ByRef result As Object) As Boolean
            result = Member(binder.Name)
            Return True
        End Function

        Public Overrides Function TrySetMember(binder As SetMemberBinder, value As Object) As Boolean
            held(binder.Name) = value
            Return True
        End Function

        ' CallByName's Get and Method both arrive here: with indexes it is an indexed read.
        Public Overrides Function TryInvokeMember(binder As InvokeMemberBinder, args() As Object, ByRef result As Object) As Boolean
            result = Member(binder.Name)
            If args.Length > 0 Then
                Dim indexed = TryCast(result, HeldMembers)
                result = If(indexed Is Nothing, Nothing, indexed.Member(IndexName(args)))
            End If
            Return True
        End Function

        Public Overrides Function TryGetIndex(binder As GetIndexBinder, indexes() As Object, ByRef result As Object) As Boolean
            result = Member(IndexName(indexes))
            Return True
        End Function

        Public Overrides Function TrySetIndex(binder As SetIndexBinder, indexes() As Object, value As Object) As Boolean
            held(IndexName(indexes)) = value
            Return True
        End Function
    End Class

End Namespace
