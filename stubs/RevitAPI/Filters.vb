' Stand-in for Revit 2012's element collectors and filters (part of the stand-in in DB.vb). A
' collector keeps the document's elements that pass every filter added to it. A parameter filter
' passes only elements that have the parameter, so a rule ORed with its inverse passes exactly
' those elements.

Namespace Autodesk.Revit.DB

    Public MustInherit Class ElementFilter
        Friend MustOverride Function Passes(ByVal e As Element) As Boolean
    End Class

    Public Class ElementCategoryFilter
        Inherits ElementFilter
        Private ReadOnly categoryId As ElementId

        Public Sub New(ByVal id As ElementId)
            categoryId = id
        End Sub

        Friend Overrides Function Passes(ByVal e As Element) As Boolean
            Return e.Category IsNot Nothing AndAlso e.Category.Id.Equals(categoryId)
        End Function
    End Class

    Public Class LogicalOrFilter
        Inherits ElementFilter
        Private ReadOnly filters As IList(Of ElementFilter)

        Public Sub New(ByVal filterList As IList(Of ElementFilter))
            filters = filterList
        End Sub

        Public Sub New(ByVal filter1 As ElementFilter, ByVal filter2 As ElementFilter)
            filters = {filter1, filter2}
        End Sub

        Friend Overrides Function Passes(ByVal e As Element) As Boolean
            Return filters.Any(Function(f) f.Passes(e))
        End Function
    End Class

    Public Class LogicalAndFilter
        Inherits ElementFilter
        Private ReadOnly filters As ElementFilter()

        Public Sub New(ByVal filter1 As ElementFilter, ByVal filter2 As ElementFilter)
            filters = {filter1, filter2}
        End Sub

        Friend Overrides Function Passes(ByVal e As Element) As Boolean
            Return filters.All(Function(f) f.Passes(e))
        End Function
    End Class

    Public Class ParameterValueProvider
        Friend ReadOnly ParameterId As ElementId

        Public Sub New(ByVal parameter As ElementId)
            ParameterId = parameter
        End Sub
    End Class

    Public MustInherit Class FilterRule
        Friend Provider As ParameterValueProvider
        Friend MustOverride Function Passes(ByVal p As Parameter) As Boolean
    End Class

    Public MustInherit Class FilterStringRuleEvaluator
        Friend MustOverride Function Evaluate(ByVal value As String, ByVal ruleValue As String, ByVal caseSensitive As Boolean) As Boolean
    End Class

    Public Class FilterStringEquals
        Inherits FilterStringRuleEvaluator

        Friend Overrides Function Evaluate(ByVal value As String, ByVal ruleValue As String, ByVal caseSensitive As Boolean) As Boolean
            Return String.Compare(value, ruleValue, Not caseSensitive) = 0
        End Function
    End Class

    Public MustInherit Class FilterNumericRuleEvaluator
        Friend MustOverride Function Evaluate(ByVal value As Integer, ByVal ruleValue As Integer) As Boolean
    End Class

    Public Class FilterNumericEquals
        Inherits FilterNumericRuleEvaluator

        Friend Overrides Function Evaluate(ByVal value As Integer, ByVal ruleValue As Integer) As Boolean
            Return value = ruleValue
        End Function
    End Class

    Public Class FilterStringRule
        Inherits FilterRule
        Private ReadOnly evaluator As FilterStringRuleEvaluator
        Private ReadOnly ruleString As String
        Private ReadOnly caseSensitive As Boolean

        Public Sub New(ByVal valueProvider As ParameterValueProvider, ByVal stringEvaluator As FilterStringRuleEvaluator,
                       ByVal ruleValue As String, ByVal caseSensitiveMatch As Boolean)
            Provider = valueProvider
            evaluator = stringEvaluator
            ruleString = ruleValue
            caseSensitive = caseSensitiveMatch
        End Sub

        ' An unset text value compares as "".
        Friend Overrides Function Passes(ByVal p As Parameter) As Boolean
            Return p.Definition.Kind Is GetType(String) AndAlso evaluator.Evaluate(If(p.AsString, ""), ruleString, caseSensitive)
        End Function
    End Class

    Public Class FilterIntegerRule
        Inherits FilterRule
        Private ReadOnly evaluator As FilterNumericRuleEvaluator
        Private ReadOnly ruleValue As Integer

        Public Sub New(ByVal valueProvider As ParameterValueProvider, ByVal numericEvaluator As FilterNumericRuleEvaluator, ByVal value As Integer)
            Provider = valueProvider
            evaluator = numericEvaluator
            ruleValue = value
        End Sub

        Friend Overrides Function Passes(ByVal p As Parameter) As Boolean
            Return TypeOf p.Value Is Integer AndAlso evaluator.Evaluate(CInt(p.Value), ruleValue)
        End Function
    End Class

    Public Class ElementParameterFilter
        Inherits ElementFilter
        Private ReadOnly rule As FilterRule
        Private ReadOnly inverted As Boolean

        Public Sub New(ByVal filterRule As FilterRule, ByVal inverted As Boolean)
            rule = filterRule
            Me.inverted = inverted
        End Sub

        Friend Overrides Function Passes(ByVal e As Element) As Boolean
            Dim p As Parameter = e.ParameterById(rule.Provider.ParameterId)
            Return p IsNot Nothing AndAlso rule.Passes(p) <> inverted
        End Function
    End Class

    Public Class FilteredElementCollector
        Implements IEnumerable(Of Element)
        Private ReadOnly doc As Document
        Private ReadOnly tests As New List(Of Func(Of Element, Boolean))

        Public Sub New(ByVal document As Document)
            doc = document
        End Sub

        ' A view shows every element of the document but the views; the view has to exist.
        Public Sub New(ByVal document As Document, ByVal viewId As ElementId)
            Me.New(document)
            If Not document.Elements.Exists(Function(e) TypeOf e Is View3D AndAlso e.Id.Equals(viewId)) Then
                Throw New ArgumentException("viewId is not a view of this document.")
            End If
            ' Revit instead keeps only the elements visible in the given view; no visibility is
            ' checked here.
            tests.Add(Function(e) Not TypeOf e Is View3D)
        End Sub

        Public Function WherePasses(ByVal filter As ElementFilter) As FilteredElementCollector
            tests.Add(AddressOf filter.Passes)
            Return Me
        End Function

        Public Function OfClass(ByVal type As Type) As FilteredElementCollector
            tests.Add(AddressOf type.IsInstanceOfType)
            Return Me
        End Function

        Public Function OfCategory(ByVal category As BuiltInCategory) As FilteredElementCollector
            tests.Add(Function(e) e.Category IsNot Nothing AndAlso e.Category.Id.IntegerValue = category)
            Return Me
        End Function

        Public Function WhereElementIsNotElementType() As FilteredElementCollector
            ' Only family types are dropped, whereas Revit drops every element type, such as wall
            ' or level types.
            tests.Add(Function(e) Not TypeOf e Is FamilySymbol)
            Return Me
        End Function

        Public Function ToElements() As IList(Of Element)
            ' With no test added this returns every element, whereas Revit throws when a collector
            ' with no filter is enumerated.
            Return doc.Elements.Where(Function(e) tests.All(Function(t) t(e))).ToList()
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Element) Implements IEnumerable(Of Element).GetEnumerator
            Return ToElements().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace

Namespace Autodesk.Revit.DB.Architecture

    Public Class Room
        Inherits Element
    End Class

    Public Class RoomFilter
        Inherits ElementFilter

        Friend Overrides Function Passes(ByVal e As Element) As Boolean
            Return TypeOf e Is Room
        End Function
    End Class

End Namespace

Namespace Autodesk.Revit.DB.Mechanical

    Public Class Space
        Inherits Element
    End Class

    Public Class SpaceFilter
        Inherits ElementFilter

        Friend Overrides Function Passes(ByVal e As Element) As Boolean
            Return TypeOf e Is Space
        End Function
    End Class

End Namespace
