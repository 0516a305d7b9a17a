Imports System.ComponentModel

Namespace GcfSharePointService

    ''' <summary>
    ''' Each delegate is the handler signature for one asynchronous call's completion event. The
    ''' first five take the argument classes below, which expose typed results. The last four take
    ''' plain AsyncCompletedEventArgs, which carry only the error, the cancellation flag and the
    ''' user state.
    ''' </summary>
    Public Delegate Sub CallCompletedEventHandler(ByVal sender As Object, ByVal e As CallCompletedEventArgs)
    Public Delegate Sub CallWithStringArrayCompletedEventHandler(ByVal sender As Object, ByVal e As CallWithStringArrayCompletedEventArgs)
    Public Delegate Sub CallWithStringCompletedEventHandler(ByVal sender As Object, ByVal e As CallWithStringCompletedEventArgs)
    Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)
    Public Delegate Sub GetCredentialsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCredentialsCompletedEventArgs)
    Public Delegate Sub AddTagCompletedEventHandler(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
    Public Delegate Sub AddStartFolderCompletedEventHandler(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
    Public Delegate Sub UpateStatusStartFolderCompletedEventHandler(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
    Public Delegate Sub AddUpdateGcfShareCompletedEventHandler(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)

    ''' <summary>
    ''' The results of a completed asynchronous call: the returned value first, then each ByRef
    ''' parameter in order.
    ''' </summary>
    Public MustInherit Class GCFCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' This field is private, so subclasses can reach it only through ResultAt, and that method
        ''' always checks for an error before it reads a slot.
        ''' </summary>
        Private ReadOnly results() As Object

        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly builds these arguments. The
        ''' exception, the cancellation flag and the user state go to AsyncCompletedEventArgs, which
        ''' reports them through Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>Throws the call's error, if any, before a result is read.</summary>
        Protected Function ResultAt(ByVal index As Integer) As Object
            ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when the
            ' call failed, or else an InvalidOperationException when it was cancelled. Because of
            ' this, a failed or cancelled call never hands back a result slot.
            Me.RaiseExceptionIfNecessary()
            ' There is no bounds check here. An index past the array's end throws
            ' IndexOutOfRangeException, and a Nothing array throws NullReferenceException.
            Return Me.results(index)
        End Function
    End Class

    ''' <summary>
    ''' Slot 0 holds the call's returned object array and slot 1 an integer size. The three
    ''' subclasses below add no members and read these same two slots; each exists only so its call
    ''' can have its own handler delegate.
    ''' </summary>
    Public Class CallCompletedEventArgs
        Inherits GCFCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub

        Public ReadOnly Property Result() As Object()
            Get
                ' If slot 0 holds anything other than an object array, this throws
                ' InvalidCastException. A Nothing slot gives Nothing.
                Return CType(ResultAt(0), Object())
            End Get
        End Property

        Public ReadOnly Property size() As Integer
            Get
                ' A Nothing slot gives 0 rather than throwing, because VB converts Nothing to the
                ' Integer default.
                Return CType(ResultAt(1), Integer)
            End Get
        End Property
    End Class

    Public Class CallWithStringArrayCompletedEventArgs
        Inherits CallCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class CallWithStringCompletedEventArgs
        Inherits CallCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetCredentialsCompletedEventArgs
        Inherits CallCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' This class reads a different layout: slot 0 is a Boolean and slot 1 a message string. That
    ''' is why it derives straight from GCFCompletedEventArgs and not from CallCompletedEventArgs.
    ''' </summary>
    Public Class UploadFileCompletedEventArgs
        Inherits GCFCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' A Nothing slot gives False.
                Return CType(ResultAt(0), Boolean)
            End Get
        End Property

        Public ReadOnly Property errMessage() As String
            Get
                ' A Nothing slot gives Nothing. Any other non-string value is converted by VB's
                ' CType rules.
                Return CType(ResultAt(1), String)
            End Get
        End Property
    End Class

    ''' <summary>A web project's start folder, sent by AddStartFolder.</summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://docvendor.example/GCF")>
    Public Class StartFolder
    End Class

    ''' <summary>A share as the portal keeps it, sent by AddUpdateGcfShare.</summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://docvendor.example/GCF")>
    Public Class GcfShareDto
        ''' <summary>
        ''' These are public fields, not properties. XmlSerializer writes each one as a child
        ''' element named after the field, in the namespace set by the type's XmlType attribute.
        ''' </summary>
        Public ShareName As String
        Public WebAccessUrl As String
        Public VaultName As String
        Public TransferComponent As String
        Public TransferAddress As String
        Public Type As String
        Public User As String
        Public Password As String
    End Class

End Namespace
