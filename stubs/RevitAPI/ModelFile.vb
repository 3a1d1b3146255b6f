' Part of the Revit stand-in (see DB.vb): reads a model from a plain text file, one line a
' category, a shared parameter with its binding, or an element, fields separated by "|":
'   Category | id | name
'   Parameter | id | name | Instance or Type | String or Integer | category, category, ...
'   Level, Room, Space, Family, FamilySymbol or FamilyInstance | id | name | category |
'       id of the family (for a type) or of the type (for an instance) | name=value | ...
' A value may be quoted to keep its outer spaces. An element takes the shared parameters bound to
' its category, a family type also OMNICLASS_CODE, OMNICLASS_DESCRIPTION and
' ALL_MODEL_TYPE_COMMENTS, an instance ELEM_TYPE_PARAM (its type) and its type's name; a value for
' a parameter the element lacks adds that parameter to it. Lines starting with # are comments.

Imports System.IO
Imports System.Security.Cryptography

Namespace Autodesk.Revit.DB

    Friend Module ModelFile

        Friend Function Read(ByVal fileName As String) As Document
            Dim doc As New Document
            For Each line As String In File.ReadAllLines(fileName)
                If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
                Dim f As String() = line.Split("|"c).Select(Function(s) s.Trim()).ToArray()
                Dim id As New ElementId(CInt(f(1)))
                Select Case f(0)
                    Case "Category"
                        doc.Settings.Categories.Items.Add(f(2), New Category With {.Id = id, .Name = f(2)})
                    Case "Parameter"
                        Dim binding As New ElementBinding With {.IsTypeBinding = (f(3) = "Type")}
                        For Each name As String In f(5).Split(","c)
                            binding.Categories.Items.Add(doc.Settings.Categories.Item(name.Trim()))
                        Next
                        Dim definition As New Definition With {.Id = id, .Name = f(2), .Kind = If(f(4) = "Integer", GetType(Integer), GetType(String))}
                        doc.ParameterBindings.Items.Add(New KeyValuePair(Of Definition, ElementBinding)(definition, binding))
                    Case Else
                        doc.Elements.Add(NewElement(doc, f, id, Path.GetFileName(fileName)))
                End Select
            Next
            Return doc
        End Function

        Private Function NewElement(ByVal doc As Document, ByVal f As String(), ByVal id As ElementId, ByVal fileName As String) As Element
            Dim owner As Element = doc.Elements.Find(Function(el) f(4) <> "" AndAlso el.Id.IntegerValue = CInt(f(4)))
            Dim e As Element
            Select Case f(0)
                Case "Level" : e = New Level
                Case "Room" : e = New Architecture.Room
                Case "Space" : e = New Mechanical.Space
                Case "Family" : e = New Family
                Case "FamilySymbol"
                    e = New FamilySymbol With {.Family = CType(owner, Family)}
                    For Each builtIn As BuiltInParameter In {BuiltInParameter.OMNICLASS_CODE, BuiltInParameter.OMNICLASS_DESCRIPTION, BuiltInParameter.ALL_MODEL_TYPE_COMMENTS}
                        AddParameter(e, BuiltInDefinition(builtIn))
                    Next
                Case "FamilyInstance"
                    e = New FamilyInstance With {.Symbol = CType(owner, FamilySymbol)}
                    AddParameter(e, BuiltInDefinition(BuiltInParameter.ELEM_TYPE_PARAM)).Value = owner.Id
                Case Else
                    Throw New InvalidDataException("Unknown element class: " & f(0))
            End Select
            e.Document = doc
            e.Id = id
            e.Name = If(TypeOf e Is FamilyInstance, owner.Name, f(2))
            e.Category = doc.Settings.Categories.Item(f(3))
            Using md5 As MD5 = MD5.Create()
                e.UniqueId = New Guid(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(fileName & ":" & f(1)))).ToString()
            End Using
            For Each pair As KeyValuePair(Of Definition, ElementBinding) In doc.ParameterBindings.Items
                If pair.Value.Categories.Items.Contains(e.Category) AndAlso pair.Value.IsTypeBinding = TypeOf e Is FamilySymbol AndAlso Not TypeOf e Is Family Then
                    AddParameter(e, pair.Key)
                End If
            Next
            For Each field As String In f.Skip(5)
                Dim nameValue As String() = field.Split(New Char() {"="c}, 2)
                Dim p As Parameter = e.get_Parameter(nameValue(0))
                Dim builtIn As BuiltInParameter
                If p Is Nothing AndAlso [Enum].TryParse(nameValue(0), builtIn) Then
                    p = AddParameter(e, BuiltInDefinition(builtIn))
                ElseIf p Is Nothing Then
                    p = AddParameter(e, doc.ParameterBindings.Items.First(Function(b) b.Key.Name = nameValue(0)).Key)
                End If
                p.Value = If(p.Definition.Kind Is GetType(Integer), CObj(CInt(nameValue(1))), nameValue(1).Trim(""""c))
            Next
            Return e
        End Function

        Private Function BuiltInDefinition(ByVal builtIn As BuiltInParameter) As Definition
            Return New Definition With {.Id = New ElementId(builtIn), .Name = builtIn.ToString(),
                .Kind = If(builtIn = BuiltInParameter.ELEM_TYPE_PARAM, GetType(ElementId), GetType(String))}
        End Function

        Private Function AddParameter(ByVal e As Element, ByVal definition As Definition) As Parameter
            Dim p As New Parameter With {.Element = e, .Definition = definition}
            e.Parameters.Add(p)
            Return p
        End Function

    End Module

End Namespace
