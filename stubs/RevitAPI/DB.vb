' Stand-in for Revit 2012's API (RevitAPI), which cannot be had here: only the members that the
' add-ins call. A document is an in-memory list of elements read from a plain model file (see
' ModelFile.vb); each element carries its parameters, and a shared parameter bound to categories
' is carried by every element of those categories (the type binding by family types, the instance
' binding by the other elements). Changes are only allowed inside a transaction, and a rollback
' undoes them.

Namespace Autodesk.Revit.DB

    Public Enum BuiltInCategory
        OST_Levels = -2000001
    End Enum

    Public Enum BuiltInParameter
        ' The type of an instance, as an element id.
        ELEM_TYPE_PARAM = -1002000
        OMNICLASS_CODE = -1002001
        OMNICLASS_DESCRIPTION = -1002002
        ALL_MODEL_TYPE_COMMENTS = -1002003
    End Enum

    Public Class ElementId
        Public ReadOnly Property IntegerValue As Integer

        Public Sub New(ByVal id As Integer)
            IntegerValue = id
        End Sub

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is ElementId AndAlso CType(obj, ElementId).IntegerValue = IntegerValue
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return IntegerValue
        End Function
    End Class

    ''' <summary>
    ''' Has no members here, unlike Revit's ElementSet, which is a collection of elements that can
    ''' be filled and iterated.
    ''' </summary>
    Public Class ElementSet
    End Class

    Public Class XYZ
        ''' <summary>
        ''' The coordinates are dropped, unlike Revit's XYZ, which keeps them and exposes them as X,
        ''' Y and Z.
        ''' </summary>
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        End Sub
    End Class

    Public Class Category
        Public Property Id As ElementId
        Public Property Name As String
    End Class

    Public Class Categories
        Friend ReadOnly Items As New Dictionary(Of String, Category)

        ' An unknown name throws, as it does in Revit.
        Public Function Item(ByVal name As String) As Category
            Return Items(name)
        End Function
    End Class

    Public Class Settings
        Public ReadOnly Property Categories As New Categories
    End Class

    Public Class Definition
        Public Property Name As String
        Friend Id As ElementId
        ' GetType(String), GetType(Integer) or GetType(ElementId).
        Friend Kind As Type
    End Class

    Public Class CategorySet
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of Category)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class ElementBinding
        Public ReadOnly Property Categories As New CategorySet
        Friend IsTypeBinding As Boolean
    End Class

    Public Class BindingMap
        Friend ReadOnly Items As New List(Of KeyValuePair(Of Definition, ElementBinding))

        Public Function ForwardIterator() As DefinitionBindingMapIterator
            Return New DefinitionBindingMapIterator(Items)
        End Function
    End Class

    Public Class DefinitionBindingMapIterator
        Private ReadOnly items As List(Of KeyValuePair(Of Definition, ElementBinding))
        Private index As Integer = -1

        Friend Sub New(ByVal bindings As List(Of KeyValuePair(Of Definition, ElementBinding)))
            items = bindings
        End Sub

        Public Sub Reset()
            index = -1
        End Sub

        Public Function MoveNext() As Boolean
            index += 1
            Return index < items.Count
        End Function

        Public ReadOnly Property Key As Definition
            Get
                Return items(index).Key
            End Get
        End Property

        Public ReadOnly Property Current As Object
            Get
                Return items(index).Value
            End Get
        End Property
    End Class

    Public Class Parameter
        Friend Element As Element
        Friend Value As Object
        Public Property Definition As Definition

        Public ReadOnly Property Id As ElementId
            Get
                Return Definition.Id
            End Get
        End Property

        ' An unset or non-text value reads as Nothing.
        Public Function AsString() As String
            Return TryCast(Value, String)
        End Function

        Public Function AsElementId() As ElementId
            Return TryCast(Value, ElementId)
        End Function

        ' False for a parameter that does not hold text; outside a transaction it throws.
        Public Function [Set](ByVal text As String) As Boolean
            If Definition.Kind IsNot GetType(String) Then Return False
            Dim old As Object = Value
            Element.Document.Changing(Sub() Value = old)
            Value = text
            Return True
        End Function
    End Class

    Public Class Element
        Friend ReadOnly Parameters As New List(Of DB.Parameter)
        Friend Document As Document
        Public Property Id As ElementId
        Public Property UniqueId As String
        Public Property Name As String
        Public Property Category As Category

        Public Function get_Parameter(ByVal name As String) As DB.Parameter
            Return Parameters.Find(Function(p) p.Definition.Name = name)
        End Function

        Public Function get_Parameter(ByVal parameterId As BuiltInParameter) As DB.Parameter
            Return ParameterById(New ElementId(parameterId))
        End Function

        Public Function Parameter(ByVal name As String) As DB.Parameter
            Return get_Parameter(name)
        End Function

        Public Function Parameter(ByVal parameterId As BuiltInParameter) As DB.Parameter
            Return get_Parameter(parameterId)
        End Function

        Friend Function ParameterById(ByVal id As ElementId) As DB.Parameter
            Return Parameters.Find(Function(p) p.Id.Equals(id))
        End Function
    End Class

    Public Class Level
        Inherits Element
    End Class

    Public Class View3D
        Inherits Element
    End Class

    Public Class Family
        Inherits Element
    End Class

    Public Class FamilySymbol
        Inherits Element
        Public Property Family As Family
    End Class

    Public Class FamilyInstance
        Inherits Element
        Public Property Symbol As FamilySymbol
    End Class

    Public Class Document
        Friend ReadOnly Elements As New List(Of Element)
        Friend ReadOnly UndoLog As New List(Of Action)
        Friend OpenTransactions As Integer
        Public ReadOnly Property Settings As New Settings
        Public ReadOnly Property ParameterBindings As New BindingMap
        Public ReadOnly Property Create As Creation.Document

        Friend Sub New()
            Create = New Creation.Document(Me)
        End Sub

        Friend Sub Changing(ByVal undo As Action)
            If OpenTransactions = 0 Then Throw New InvalidOperationException("The document can only be modified inside a transaction.")
            UndoLog.Add(undo)
        End Sub
    End Class

    Public Class Transaction
        Private ReadOnly doc As Document
        Private mark As Integer

        ''' <summary>
        ''' The name is ignored here, while Revit shows it in the undo list and refuses to start a
        ''' transaction without one.
        ''' </summary>
        Public Sub New(ByVal document As Document, ByVal name As String)
            doc = document
        End Sub

        ''' <summary>
        ''' Another transaction may already be open here, whereas Revit refuses to start a second
        ''' one on the same document; Start also returns nothing, where Revit returns a
        ''' TransactionStatus.
        ''' </summary>
        Public Sub Start()
            mark = doc.UndoLog.Count
            doc.OpenTransactions += 1
        End Sub

        ''' <summary>
        ''' Neither Commit nor RollBack checks that Start was called, whereas Revit throws for a
        ''' transaction that has not started.
        ''' </summary>
        Public Sub Commit()
            doc.OpenTransactions -= 1
        End Sub

        ' Undoes, latest first, every change made since Start.
        Public Sub RollBack()
            For i As Integer = doc.UndoLog.Count - 1 To mark Step -1
                doc.UndoLog(i)()
                doc.UndoLog.RemoveAt(i)
            Next
            doc.OpenTransactions -= 1
        End Sub
    End Class

    Public Class SubTransaction
        Inherits Transaction

        Public Sub New(ByVal document As Document)
            MyBase.New(document, Nothing)
        End Sub
    End Class

End Namespace

Namespace Autodesk.Revit.Creation

    Public Class Document
        Private ReadOnly doc As DB.Document

        Friend Sub New(ByVal document As DB.Document)
            doc = document
        End Sub

        ''' <summary>
        ''' The view direction is ignored, whereas Revit orients the new view by it.
        ''' </summary>
        Public Function NewView3D(ByVal viewDirection As DB.XYZ) As DB.View3D
            Dim view As New DB.View3D With {.Document = doc, .Name = "{3D}",
                .Id = New DB.ElementId(doc.Elements.Select(Function(e) e.Id.IntegerValue).DefaultIfEmpty().Max() + 1)}
            doc.Changing(Sub() doc.Elements.Remove(view))
            doc.Elements.Add(view)
            Return view
        End Function
    End Class

End Namespace
