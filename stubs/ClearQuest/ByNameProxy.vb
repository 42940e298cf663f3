' Stand-in for the COM objects of ClearQuest's OLE server (ClearQuestOleServer.Session, OAdEntity,
' OAdEntityDef, OAdFieldInfo, OAdDBDescription): their interfaces have far more members than the
' add-in calls, so a ByNameProxy takes their place. It hands each call on, by method name, to a plain
' class that holds only the members the add-in calls (property accessors arrive as get_X/set_X, and
' IOAdSession's indexer as get_NameValue/set_NameValue).
' The proxy's own type is the plain class, so VB late binding on an Object holding it finds the plain
' class's members; a cast to the interface is granted by CanCastTo.
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

Namespace ClearQuestStandIn

    Public Class ByNameProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private mvarTarget As MarshalByRefObject
        Private mvarInterface As Type
        Private mvarTypeName As String

        Private Sub New(ByVal Target As MarshalByRefObject, ByVal InterfaceType As Type)
            MyBase.New(Target.GetType())
            mvarTarget = Target
            mvarInterface = InterfaceType
        End Sub

        ' Gives the object the add-in sees: castable to InterfaceType and to the plain class.
        Public Shared Function Wrap(ByVal Target As MarshalByRefObject, ByVal InterfaceType As Type) As Object
            Return New ByNameProxy(Target, InterfaceType).GetTransparentProxy()
        End Function

        ' Gives the plain object behind a proxy (or the object itself when it is no proxy).
        Public Shared Function Unwrap(ByVal o As Object) As Object
            If RemotingServices.IsTransparentProxy(o) Then
                Return CType(RemotingServices.GetRealProxy(o), ByNameProxy).mvarTarget
            End If
            Return o
        End Function

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            Dim mc As IMethodCallMessage = CType(msg, IMethodCallMessage)
            Dim mi As MethodBase = mc.MethodBase
            ' A call through the interface is looked up by name on the plain class.
            If mi.DeclaringType.IsInterface Then mi = mvarTarget.GetType().GetMethod(mc.MethodName)
            If mi Is Nothing Then
                Return New ReturnMessage(New MissingMethodException(mvarTarget.GetType().Name, mc.MethodName), mc)
            End If
            Try
                Return New ReturnMessage(mi.Invoke(mvarTarget, mc.Args), Nothing, 0, mc.LogicalCallContext, mc)
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, mc)
            End Try
        End Function

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType.IsAssignableFrom(mvarInterface) Or fromType.IsInstanceOfType(mvarTarget)
        End Function

        Public Property TypeName() As String Implements IRemotingTypeInfo.TypeName
            Get
                TypeName = mvarTypeName
            End Get
            Set(ByVal Value As String)
                mvarTypeName = Value
            End Set
        End Property
    End Class

End Namespace
