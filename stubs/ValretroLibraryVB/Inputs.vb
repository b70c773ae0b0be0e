' Stand-in for the maker's library ValretroLibraryVB (input objects and collections), which can't be had here.
Imports System.Xml.Serialization

Namespace ValretroLibraryVB

    ''' <summary>An object the generic editor can edit.</summary>
    Public Interface IUserInput
        ReadOnly Property Title As String
    End Interface

    Public Interface IParent
        Property Parent As Object
    End Interface

    ''' <summary>A part that checks its own inputs.</summary>
    Public Interface IValidation
        Function Validate() As List(Of CustomErrorType)
    End Interface

    ''' <summary>A part of the stack with its own editor and help section.</summary>
    Public MustInherit Class ClsInput
        Implements IUserInput, IParent

        Public Sub New()
            Title = Me.GetType.Name.Replace("Cls", "").Replace("_", " ")
        End Sub

        <XmlIgnore> Public Property Title As String Implements IUserInput.Title

        <XmlIgnore> Public Property Parent As Object Implements IParent.Parent

        <XmlIgnore> Public Property EntitiesChanged As Boolean

        Public Overridable Function Edit() As Boolean
            Return WPFUserInput.Edit(Me, Title)
        End Function

        Public Function Help(Optional level As Integer = 1, Optional alignment As HorizontalAlignment = HorizontalAlignment.Left) As ClsOutput_Collection
            Return HelpSection(Me, Title, level)
        End Function

        ''' <summary>A help section titled for its part that names each of its inputs.</summary>
        Friend Shared Function HelpSection(part As Object, title As String, level As Integer) As ClsOutput_Collection
            Dim o As New ClsOutput_Collection
            o.AddHdr(level, title, title)
            o.AddBlank()
            Dim parts As New List(Of Object) From {part}
            parts.AddRange(part.GetType.GetProperties.Where(Function(p) p.CanWrite AndAlso p.GetIndexParameters.Length = 0 AndAlso GetType(Collections.IList).IsAssignableFrom(p.PropertyType)).Select(Function(p) p.GetValue(part)))
            For Each x In parts.OfType(Of IUserInput)
                Dim type = If(TypeOf x Is Collections.IList, x.GetType.GetProperty("Item").PropertyType, x.GetType)
                Dim names = UserInputEditor.EditableProperties(type).Select(Function(p) p.Name.Replace("_", " ")).ToList
                If names.Count > 0 Then o.AddLine($"<P>{x.Title}{If(TypeOf x Is Collections.IList, " (one row each)", "")}: {String.Join(", ", names)}.")
            Next
            o.AddBlank()
            Return o
        End Function

        Public Function Clone() As Object
            Return ValretroClone.DeepClone(Of Object)(Me)
        End Function
    End Class

    ''' <summary>A row of a collection that has an elevation (ft) and a description.</summary>
    Public Class ClsItem
        Inherits ClsInput
        Public Property Description As String = ""
        Public Property Elevation As Double
        ''' <summary>A row counts as complete once it has a description or an elevation.</summary>
        Public Overridable Function IsComplete() As Boolean
            Return Not String.IsNullOrWhiteSpace(Description) OrElse Elevation > 0
        End Function
    End Class

    ''' <summary>An attachment: weight (lb), size (in) and length (ft) at an elevation.</summary>
    Public Class ClsAttachment
        Inherits ClsItem
        Public Property Weight As Double
        Public Property Size As Double
        Public Property Length As Double
    End Class

    Public Class ClsCollection(Of T As {ClsItem, New})
        Inherits List(Of T)
        Implements IUserInput, IParent

        Private ReadOnly _title As String

        Public Sub New()
            _title = GetType(T).Name.Replace("Cls", "")
        End Sub
        Public Sub New(title As String)
            _title = title
        End Sub

        Public ReadOnly Property Title As String Implements IUserInput.Title
            Get
                Return _title
            End Get
        End Property
        Public Property Parent As Object Implements IParent.Parent
        <XmlIgnore> Public Property EntitiesChanged As Boolean
        <XmlIgnore> Public Property ShowUC As Boolean

        Public ReadOnly Property HasItems As Boolean
            Get
                Return Count > 0
            End Get
        End Property

        ''' <summary>True when a row is incomplete.</summary>
        Public ReadOnly Property IsError As Boolean
            Get
                Return Me.Any(Function(x) Not x.IsComplete)
            End Get
        End Property

        Public Overridable Function Edit() As Boolean
            Return WPFUserInput.Edit(Me, Title)
        End Function

        Public Function Help(Optional level As Integer = 1) As ClsOutput_Collection
            Return ClsInput.HelpSection(Me, Title, level)
        End Function

        Public Sub SortDescending()
            Sort(Function(a, b) b.Elevation.CompareTo(a.Elevation))
        End Sub
    End Class

End Namespace
