' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.Runtime. This is a plain
' stand-in, written from the calls the program makes: services start-up, module loading, property
' dictionaries, the SDK exception and the file stream used by the PDF export. It is not the real SDK.

Imports System.IO

Namespace Teigha.Runtime

    ''' <summary>
    ''' Base of every SDK object that can be disposed. Disposing only runs the object's own release
    ''' step (closing a stream, ending a transaction); database objects stay usable, as the program
    ''' keeps using objects after their Using block. = and &lt;&gt; compare references, so
    ''' "db = Nothing" tells whether a variable holds an object.
    ''' </summary>
    Public MustInherit Class DisposableWrapper
        Implements IDisposable

        Private m_libere As Boolean

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_libere Then Return
            m_libere = True
            Liberer()
        End Sub

        ''' <summary>Release step of the derived class; nothing by default.</summary>
        Friend Overridable Sub Liberer()
        End Sub

        Public Shared Operator =(a As DisposableWrapper, b As DisposableWrapper) As Boolean
            Return ReferenceEquals(a, b)
        End Operator

        Public Shared Operator <>(a As DisposableWrapper, b As DisposableWrapper) As Boolean
            Return Not ReferenceEquals(a, b)
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return ReferenceEquals(Me, obj)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Global.System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(Me)
        End Function
    End Class

    ''' <summary>Base of the SDK run-time objects.</summary>
    Public MustInherit Class RXObject
        Inherits DisposableWrapper
    End Class

    ''' <summary>Status carried by a Teigha.Runtime.Exception.</summary>
    Public Enum ErrorStatus
        OK = 0
        NotImplementedYet
        InvalidInput
        InvalidIndex
        KeyNotFound
        DuplicateKey
        NullObjectId
        WasErased
        NotThatKindOfClass
        InvalidExtents
        NoDatabase
        FileNotFound
        CantOpenFile
        FileAccessErr
        FileSharingViolation
        BadDwgHeader
        DwgNeedsRecovery
        NotInDatabase
        NoActiveTransactions
    End Enum

    ''' <summary>Exception raised by the SDK; its ErrorStatus tells the cause.</summary>
    Public Class Exception
        Inherits Global.System.Exception

        Private ReadOnly m_statut As ErrorStatus

        Friend Sub New(status As ErrorStatus)
            Me.New(status, "e" & status.ToString())
        End Sub

        Friend Sub New(status As ErrorStatus, message As String)
            MyBase.New(message)
            m_statut = status
        End Sub

        Public ReadOnly Property ErrorStatus As ErrorStatus
            Get
                Return m_statut
            End Get
        End Property
    End Class

    ''' <summary>A value put into a property dictionary.</summary>
    Public Class RxVariant
        Inherits RXObject

        Private ReadOnly m_valeur As Object

        Public Sub New(value As Object)
            m_valeur = value
        End Sub

        Friend ReadOnly Property Valeur As Object
            Get
                Return m_valeur
            End Get
        End Property
    End Class

    ''' <summary>Named values of an object (device properties, class dictionary).</summary>
    Public Class Dictionary
        Inherits RXObject

        Private ReadOnly m_entrees As New Global.System.Collections.Generic.Dictionary(Of String, RXObject)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New()
        End Sub

        Friend Sub New(ParamArray cles As String())
            For Each cle In cles
                m_entrees(cle) = Nothing
            Next
        End Sub

        Public Function Contains(key As String) As Boolean
            Return m_entrees.ContainsKey(key)
        End Function

        ''' <summary>The value stored under key, or Nothing when there is none.</summary>
        Public Function At(key As String) As RXObject
            Dim valeur As RXObject = Nothing
            m_entrees.TryGetValue(key, valeur)
            Return valeur
        End Function

        ''' <summary>Stores value under key and returns the value it replaces.</summary>
        Public Function AtPut(key As String, value As RXObject) As RXObject
            Dim ancien As RXObject = At(key)
            m_entrees(key) = value
            Return ancien
        End Function
    End Class

    ''' <summary>A module given by the dynamic linker that is not a graphics module.</summary>
    Friend Class ModuleApplication
        Inherits RXObject

        Friend ReadOnly Nom As String

        Friend Sub New(nom As String)
            Me.Nom = nom
        End Sub
    End Class

    ''' <summary>Loads modules by name. Graphics modules (*.txv) give a GsModule.</summary>
    Public Class DynamicLinker
        Inherits RXObject

        Private ReadOnly m_modules As New Global.System.Collections.Generic.Dictionary(Of String, RXObject)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New()
        End Sub

        Public Function LoadModule(moduleName As String, silent As Boolean, persistent As Boolean) As RXObject
            Return Charger(moduleName)
        End Function

        Public Function LoadApp(appName As String, silent As Boolean, persistent As Boolean) As RXObject
            Return Charger(appName)
        End Function

        Private Function Charger(nom As String) As RXObject
            If String.IsNullOrEmpty(nom) Then Throw New Exception(ErrorStatus.InvalidInput, "Empty module name")
            Dim m As RXObject = Nothing
            If Not m_modules.TryGetValue(nom, m) Then
                If nom.EndsWith(".txv", StringComparison.OrdinalIgnoreCase) Then
                    m = New Teigha.GraphicsSystem.GsModule(nom)
                Else
                    m = New ModuleApplication(nom)
                End If
                m_modules(nom) = m
            End If
            Return m
        End Function
    End Class

    ''' <summary>Process-wide SDK objects.</summary>
    Public NotInheritable Class SystemObjects
        Private Shared ReadOnly s_linker As New DynamicLinker()
        Private Shared ReadOnly s_classes As New Dictionary()

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property DynamicLinker As DynamicLinker
            Get
                Return s_linker
            End Get
        End Property

        Public Shared ReadOnly Property ClassDictionary As Dictionary
            Get
                Return s_classes
            End Get
        End Property
    End Class

    ''' <summary>SDK session. The stand-in needs no set-up; activation accepts any strings.</summary>
    Public Class Services
        Inherits RXObject

        Public Sub New()
        End Sub

        Public Shared Sub odActivate(userInfo As String, userSignature As String)
        End Sub
    End Class

    Public Enum FileShareMode
        DenyReadWrite = 1
        DenyWrite = 2
        DenyRead = 3
        DenyNo = 4
    End Enum

    Public Enum FileCreationDisposition
        CreateNew = 1
        CreateAlways = 2
        OpenExisting = 3
        OpenAlways = 4
        TruncateExisting = 5
    End Enum

    ''' <summary>A file opened for the SDK (the PDF export writes into it). Dispose closes it.</summary>
    Public Class FileStreamBuf
        Inherits RXObject

        Private ReadOnly m_flux As FileStream

        Public Sub New(fileName As String, read As Boolean, shareMode As FileShareMode, creationDisposition As FileCreationDisposition)
            Dim mode As FileMode
            Select Case creationDisposition
                Case FileCreationDisposition.CreateNew : mode = FileMode.CreateNew
                Case FileCreationDisposition.CreateAlways : mode = FileMode.Create
                Case FileCreationDisposition.OpenAlways : mode = FileMode.OpenOrCreate
                Case FileCreationDisposition.TruncateExisting : mode = FileMode.Truncate
                Case Else : mode = FileMode.Open
            End Select
            Dim partage As FileShare
            Select Case shareMode
                Case FileShareMode.DenyNo : partage = FileShare.ReadWrite
                Case FileShareMode.DenyWrite : partage = FileShare.Read
                Case FileShareMode.DenyRead : partage = FileShare.Write
                Case Else : partage = FileShare.None
            End Select
            Try
                m_flux = New FileStream(fileName, mode, If(read, FileAccess.Read, FileAccess.ReadWrite), partage)
            Catch ex As FileNotFoundException
                Throw New Exception(ErrorStatus.FileNotFound, "File not found: " & fileName)
            Catch ex As DirectoryNotFoundException
                Throw New Exception(ErrorStatus.CantOpenFile, "Cannot open file: " & fileName)
            Catch ex As UnauthorizedAccessException
                Throw New Exception(ErrorStatus.FileAccessErr, "Access denied: " & fileName)
            Catch ex As IOException
                Throw New Exception(ErrorStatus.FileSharingViolation, "File in use: " & fileName)
            End Try
        End Sub

        Friend ReadOnly Property Flux As Stream
            Get
                Return m_flux
            End Get
        End Property

        Friend Overrides Sub Liberer()
            m_flux.Dispose()
        End Sub
    End Class

End Namespace
