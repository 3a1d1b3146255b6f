' Utility routines for a Revit add-in that read and write element parameters in the active
' document held by clsMain. getRevitBindings must run first: it fills the shared
' clsMain.dictParams with one sample Parameter per required binding name. Most of the collectors
' and parameter filters below look parameters up in that dictionary, so a name it did not capture
' makes them fail. The remaining helpers gather rooms, spaces, family types and instances, format
' OmniClass codes, write ids or values into parameters, and check e-mail address syntax.
Imports Autodesk
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Architecture
Imports System.Text.RegularExpressions


Public Class rvtUtilities2012

    ''' <summary>
    ''' Builds clsMain.dictParams from scratch on each call, keyed by the binding name passed in.
    ''' For each required name it walks the whole binding map, so a name with no binding adds
    ''' nothing and a later dictionary lookup for it will throw.
    ''' </summary>
    Public Shared Sub getRevitBindings(ByVal arrRequiredBindings() As String)

        Dim rvtSettings As Settings = clsMain.rvtActiveDoc.Settings
        Dim rvtBICs As Categories = rvtSettings.Categories
        clsMain.dictParams = New Dictionary(Of String, Parameter)
        Dim rvtBindingMap As BindingMap = clsMain.rvtActiveDoc.ParameterBindings
        Dim rvtIterator As DefinitionBindingMapIterator = _
            rvtBindingMap.ForwardIterator
        Dim rvtDef As Definition
        Dim rvtBind As ElementBinding
        For i As Integer = 0 To UBound(arrRequiredBindings)
            ' The iterator is shared across the outer loop, so it must be rewound before each
            ' name's scan.
            rvtIterator.Reset()
            While (rvtIterator.MoveNext())
                rvtBind = rvtIterator.Current()
                rvtDef = rvtIterator.Key
                If arrRequiredBindings(i) = rvtDef.Name Then
                    Dim lstIdsCat As New List(Of ElementId)
                    Dim rvtBICset As CategorySet = rvtBind.Categories
                    ' Each bound category is resolved by name against the document's categories. A
                    ' name the lookup rejects by throwing is skipped, so the filter covers only
                    ' categories that resolve.
                    For Each cat As Category In rvtBICset
                        Dim strBIC As String = cat.Name
                        Dim bCatConf As Boolean
                        Dim catID As ElementId
                        Try
                            catID = rvtBICs.Item(strBIC).Id
                            bCatConf = True
                        Catch ex As Exception
                            bCatConf = False
                        End Try
                        If bCatConf Then
                            lstIdsCat.Add(catID)
                        End If

                    Next
                    Dim lstCatFilters As New List(Of ElementFilter)(lstIdsCat.Count)
                    For Each id As ElementId In lstIdsCat
                        lstCatFilters.Add(New ElementCategoryFilter(id))
                    Next
                    ' The OR of category filters lets one collector fetch elements from every
                    ' category the parameter is bound to.
                    Dim LogOrFlt As New LogicalOrFilter(lstCatFilters)
                    Dim FilEleCol As New FilteredElementCollector(clsMain.rvtActiveDoc)
                    Dim lstEl As IList(Of Element) = FilEleCol.WherePasses(LogOrFlt).ToElements
                    ' Only one element carrying the parameter is needed. Its Parameter object is
                    ' stored as a template whose Id and Definition later filters use, then the
                    ' scan stops.
                    For Each el As Element In lstEl
                        Dim rvtParam As Parameter = el.get_Parameter(arrRequiredBindings(i))
                        If Not rvtParam Is Nothing Then
                            ' Guards against a second binding with the same definition name adding
                            ' a duplicate key.
                            If Not clsMain.dictParams.ContainsKey(arrRequiredBindings(i)) Then
                                clsMain.dictParams.Add(arrRequiredBindings(i), rvtParam)
                            End If
                            Exit For
                        End If
                    Next
                End If
            End While
        Next
    End Sub

    ''' <summary>
    ''' Collects the distinct non-blank values of the named parameter across model elements,
    ''' lowercased and trimmed. For example, "Bob " and "bob" both become the single key "bob". Keys
    ''' and values are identical, so the dictionary acts as a set.
    ''' </summary>
    Public Shared Function getUniqueCreatedby(ByVal rvtApp As ApplicationServices.Application, ByVal paramName As String) As Dictionary(Of String, String)
        Dim uNames As New Dictionary(Of String, String)
        ' Throws if getRevitBindings did not capture paramName, because Item on a missing key
        ' raises an exception.
        Dim rvtAllModelElems As List(Of Element) = getAllModelElements(clsMain.dictParams.Item(paramName))
        For Each element As Element In rvtAllModelElems
            Dim rvtParam As Parameter = element.get_Parameter(clsMain.dictParams.Item(paramName).Definition.Name)
            If Not rvtParam Is Nothing Then
                Dim uName As String = LCase(Trim(element.get_Parameter(paramName).AsString))
                If uName <> "" Then
                    If Not uNames.ContainsKey(uName) Then
                        uNames.Add(uName, uName)
                    End If
                End If
            End If
        Next
        Return uNames
    End Function

    ''' <summary>
    ''' Returns every non-type element visible in a temporary 3D view that has the given parameter,
    ''' whatever its value. The view exists only inside a sub-transaction, which needs an already
    ''' open transaction and is rolled back, so the document is left unchanged.
    ''' </summary>
    Public Shared Function getAllModelElements(ByVal filterParam As Parameter) As IList(Of Element)
        Dim ActiveDoc As Document = clsMain.rvtActiveDoc
        'First we create a throw-away transaction in order to create a new View3D
        Dim subTrans As SubTransaction = New SubTransaction(ActiveDoc)
        'Create a View3D since FilteredElementCollector requires a view to be present
        Dim factory As Creation.Document = ActiveDoc.Create
        Dim idirection As New XYZ(1, 1, 1)
        subTrans.Start()
        Dim view As View3D = factory.NewView3D(idirection)

        If (view Is Nothing) Then
            Throw New Exception("Failed to create new View3D")
        End If
        ' Pairing the "equals empty" rule with its inverse passes elements whose value is empty as
        ' well as those with any other value. An element with "abc" fails the plain rule but
        ' passes the inverted one, so only the presence of the parameter matters.
        Dim pvp As New ParameterValueProvider(filterParam.Id)
        Dim fRule As FilterRule
        Dim evaluator As New FilterStringEquals()
        fRule = New FilterStringRule(pvp, evaluator, "", False)
        Dim filter As New ElementParameterFilter(fRule, True)

        Dim filter2 As New ElementParameterFilter(fRule, False)
        Dim LogOrfilter As New LogicalOrFilter(filter, filter2)
        'Get all elements in the document that will display in this particular view,
        '  excluding ElementTypes and symbols.
        Dim FilteredCollector As New FilteredElementCollector(ActiveDoc, view.Id)
        Dim elements As IList(Of Element) = _
            FilteredCollector.WherePasses(LogOrfilter). _
            WhereElementIsNotElementType.ToElements()
        ' The rollback discards the view created above. The collected elements already existed in
        ' the document, so they remain valid.
        subTrans.RollBack()
        Return elements
    End Function

    ''' <summary>
    ''' Returns the family types whose COBieTypeSchedule parameter holds the integer 1, which acts
    ''' as the export flag. This needs getRevitBindings to have captured that name.
    ''' </summary>
    Public Shared Function GetFamilyTypesToExport() As IList(Of Element)
        Dim rvtParamVPr As New ParameterValueProvider(clsMain.dictParams.Item("COBieTypeSchedule").Id)
        Dim rvtFr As FilterRule
        Dim evaluator As FilterNumericRuleEvaluator = New FilterNumericEquals()
        rvtFr = New FilterIntegerRule(rvtParamVPr, evaluator, 1)
        Dim filter As New ElementParameterFilter(rvtFr, False)
        Dim Filtered_Collector As New FilteredElementCollector(clsMain.rvtActiveDoc)
        Dim FamSymbols_Filtered_Collector As _
            FilteredElementCollector = Filtered_Collector. _
             OfClass(GetType(FamilySymbol)). _
             WherePasses(filter)
        Dim FamilyTypeElements As IList(Of Element) = _
            FamSymbols_Filtered_Collector.ToElements()
        Return FamilyTypeElements
    End Function

    ''' <summary>
    ''' OfCategory and OfClass narrow the collector itself, so their return values need not be kept.
    ''' Only elements matching both the class and the category are returned.
    ''' </summary>
    Public Shared Function GetElementsOfType( _
    ByVal doc As Document, _
    ByVal type As System.Type, _
    ByVal bic As BuiltInCategory _
) As IList(Of Element)

        'Create filtered element collector

        Dim collector As FilteredElementCollector _
            = New FilteredElementCollector(doc)

        'Search for elements with given type in specified category only
        collector.OfCategory(bic)

        collector.OfClass(type)

        'Get elements
        Dim elements As IList(Of Element) _
            = collector.ToElements()
        Return elements
    End Function

    ''' <summary>
    ''' Uses the room filter because rooms are not reached by filtering on class alone.
    ''' </summary>
    Public Shared Function getRooms() As IList(Of Element)
        'Setup select filter that passes rooms
        Dim roomFilter As Architecture.RoomFilter = New Architecture.RoomFilter()
        Dim Filtered_Collector As New FilteredElementCollector(clsMain.rvtActiveDoc)
        Filtered_Collector.WherePasses(roomFilter)
        Dim RoomElements As IList(Of Element) = Filtered_Collector.ToElements()
        Return RoomElements
    End Function

    Public Shared Function getSpaces() As IList(Of Element)
        'Setup select filter that passes spaces
        Dim spaceFilter As SpaceFilter = New SpaceFilter()
        Dim Filtered_Collector As New FilteredElementCollector(clsMain.rvtActiveDoc)
        Filtered_Collector.WherePasses(spaceFilter)
        Dim SpaceElements As IList(Of Element) = Filtered_Collector.ToElements()
        Return SpaceElements
    End Function

    ''' <summary>
    ''' Concatenates the placed instances of every listed type, in list order. An empty input gives
    ''' an empty list.
    ''' </summary>
    Public Shared Function getFamilyInstancesfromListOfTypes(ByVal rvtFamilySymbols As IList(Of Element)) As IList(Of Element)
        Dim rvtInstances As New List(Of Element)
        For Each rvtSymb As Element In rvtFamilySymbols
            rvtInstances.AddRange(getFamilyInstancesByFamilySymbolIList(rvtSymb))
        Next
        Return rvtInstances
    End Function

    ''' <summary>
    ''' Each element passed in must be a FamilySymbol, since that is the parameter type.
    ''' </summary>
    Public Shared Function getFamilyInstancesByFamilySymbolIList(ByVal rvtFamilyType As FamilySymbol) As IList(Of Element)
        Dim rvtInstances As IList(Of Element) = FindInstancesOfType(GetType(FamilyInstance), rvtFamilyType.Id)
        Return rvtInstances
    End Function

    ''' <summary>
    ''' Filters instances of the given class by matching the element id stored in a built-in
    ''' parameter against idType. When targetCategory keeps its default, no category narrowing is
    ''' applied.
    ''' </summary>
    Public Shared Function FindInstancesOfType(ByVal targetType As Type, ByVal idType As ElementId,
                                             Optional ByVal targetCategory As BuiltInCategory = Nothing) As IList(Of Element)
        Dim allInstances = New FilteredElementCollector(clsMain.rvtActiveDoc).OfClass(targetType)

        If targetCategory <> Nothing Then
            allInstances.OfCategory(targetCategory)
        End If

        ' The filter runs in memory, after the collector has done its class and category
        ' narrowing.
        Dim instances = allInstances.Where(Function(element) element.get_Parameter(CType(-1002000, BuiltInParameter)).AsElementId.Equals(idType))

        Return instances.ToList
    End Function

    ''' <summary>
    ''' Finds Family elements that carry both the COBieTypeCategory parameter and an OmniClass code
    ''' parameter, using the same empty-or-not-empty pairing as getAllModelElements so that only
    ''' presence is tested.
    ''' </summary>
    Public Shared Function getOmniClassElements(ByVal rvtApp As ApplicationServices.Application) As List(Of Element)
        Dim rvtParamVPr As New ParameterValueProvider(clsMain.dictParams.Item("COBieTypeCategory").Id)
        Dim rvtParamVPr2 As New ParameterValueProvider(New ElementId(BuiltInParameter.OMNICLASS_CODE))
        Dim rvtFr, rvtFr2 As FilterRule
        Dim evaluator As FilterStringRuleEvaluator = New FilterStringEquals()
        rvtFr = New FilterStringRule(rvtParamVPr, evaluator, "", False)
        Dim Filtered_Collector As New FilteredElementCollector(clsMain.rvtActiveDoc)
        Dim filter1 As New ElementParameterFilter(rvtFr, True)
        Dim filter2 As New ElementParameterFilter(rvtFr, False)
        Dim OrFilter1 As New LogicalOrFilter(filter1, filter2)

        rvtFr2 = New FilterStringRule(rvtParamVPr2, evaluator, "", False)
        Dim filter1b As New ElementParameterFilter(rvtFr2, True)
        Dim filter2b As New ElementParameterFilter(rvtFr2, False)
        Dim OrFilter2 As New LogicalOrFilter(filter1b, filter2b)

        Dim AndFilter As New LogicalAndFilter(OrFilter1, OrFilter2)
        Dim OmniClassElements As IList(Of Element) = _
            Filtered_Collector.WherePasses(AndFilter).OfClass(GetType(Autodesk.Revit.DB.Family)).ToElements()
        Dim lstFamOmniClass As New List(Of Element)
        For Each familyEl As Element In OmniClassElements
            ' Keeps only families from which the OmniClass code parameter can be fetched directly.
            Dim rvtParam As Parameter = familyEl.get_Parameter(BuiltInParameter.OMNICLASS_CODE)
            If Not rvtParam Is Nothing Then
                lstFamOmniClass.Add(familyEl)
            End If
        Next
        Return lstFamOmniClass
    End Function

    ''' <summary>
    ''' Builds a label from the OmniClass code and its description. For example, code "23.30.10"
    ''' with description "Doors, Windows" gives "23-30 10: Doors: Windows". An empty or Nothing code
    ''' returns "" because VB treats Nothing as equal to "".
    ''' </summary>
    Public Shared Function getOmniClassCode(ByVal rvtFamilyElement As Element) As String
        Dim strFamCat As String = rvtFamilyElement.get_Parameter(BuiltInParameter.OMNICLASS_CODE).AsString
        If strFamCat = "" Then
            Return ""
        Else
            Dim strCode As String = rvtFamilyElement.get_Parameter(BuiltInParameter.OMNICLASS_DESCRIPTION).AsString
            Return formatOmniClassCode(strFamCat) & ": " & Replace(strCode, ",", ":")
        End If
    End Function

    ''' <summary>
    ''' Only the first dot becomes a hyphen, and every later dot becomes a space. "23.30.10" becomes
    ''' "23-30.10" and then "23-30 10". VB treats "" as equal to Nothing, so an empty string skips
    ''' formatting and comes back unchanged, as does Nothing.
    ''' </summary>
    Public Shared Function formatOmniClassCode(ByVal OnmiClassCode As String) As String
        Dim strCode As String = OnmiClassCode
        If OnmiClassCode <> Nothing Then
            strCode = ReplaceFirst(strCode, ".", "-")
            strCode = strCode.Replace(".", " ")
            Return strCode
        Else
            Return strCode
        End If
    End Function

    ''' <summary>
    ''' Replaces only the first occurrence. ReplaceFirst("a.b.c", ".", "-") returns "a-b.c". Text
    ''' without the search string is returned as is. An empty search string matches at position 0,
    ''' so the replacement is put in front.
    ''' </summary>
    Public Shared Function ReplaceFirst(ByVal text As String, ByVal search As String, ByVal replace As String) As String
        Dim pos As Integer = text.IndexOf(search)
        If pos < 0 Then
            Return text
        Else
            Return text.Substring(0, pos) & replace & text.Substring(pos + search.Length)
        End If
    End Function

    ''' <summary>
    ''' Returns 0 when Set reports False or throws. A missing parameter still gives 1, so 1 does
    ''' not prove a write. Set needs an open transaction.
    ''' </summary>
    Public Shared Function writeValuetoParam(ByVal elem As Element, ByVal paramName As String,
                                             ByVal paramValue As String) As Integer
        ' The lookup is by parameter name, so when several parameters share that name,
        ' get_Parameter decides which one is written.
        Dim rvtParam As Parameter = elem.get_Parameter(paramName)
        If Not rvtParam Is Nothing Then
            Try
                Dim valueSet As Boolean = rvtParam.Set(paramValue)
                If valueSet Then
                    Return 1
                Else : Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Writes the element's integer id as text, so id 12345 is stored as "12345". Return values and
    ''' the transaction requirement match writeValuetoParam.
    ''' </summary>
    Public Shared Function writeElemIDtoParam(ByVal elem As Element, ByVal paramName As String) As Integer
        Dim rvtParam As Parameter = elem.get_Parameter(paramName)
        If Not rvtParam Is Nothing Then
            Try
                Dim valueSet As Boolean = rvtParam.Set(elem.Id.IntegerValue.ToString)
                If valueSet Then
                    Return 1
                Else : Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Writes the element's UniqueId string, which stays the same across sessions, unlike the
    ''' integer id. The return value has the same meaning as in writeValuetoParam.
    ''' </summary>
    Public Shared Function writeElemGUIDtoParam(ByVal elem As Element, ByVal paramName As String) As Integer
        Dim rvtParam As Parameter = elem.get_Parameter(paramName)
        If Not rvtParam Is Nothing Then
            Try
                Dim valueSet As Boolean = rvtParam.Set(elem.UniqueId)
                If valueSet Then
                    Return 1
                Else : Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Accepts a local part that starts with a letter, digit or hyphen, then "@", a domain, and a
    ''' final suffix that is one of the listed names or any two letters. A domain with no
    ''' dot-separated suffix does not match.
    ''' </summary>
    Public Shared Function EmailAddressCheck(ByVal emailAddress As String) As Boolean

        Dim pattern As String = "^[-a-zA-Z0-9][-.a-zA-Z0-9]*@[-.a-zA-Z0-9]+(\.[-.a-zA-Z0-9]+)*\." & "(com|edu|info|gov|int|mil|net|org|biz|name|museum|coop|aero|pro|tv|[a-zA-Z]{2})$"
        Dim emailAddressMatch As New Regex(pattern, RegexOptions.IgnorePatternWhitespace)
        Dim isEmailAddress As Boolean = False

        ' Null or empty input returns False without running the regex.
        If String.IsNullOrEmpty(emailAddress) Then
            isEmailAddress = False
        Else
            isEmailAddress = emailAddressMatch.IsMatch(emailAddress)
        End If
        Return isEmailAddress

    End Function

End Class
