' Merges every group touched by the selected objects into one new group for each selection. For a
' grouped object, the command makes a new empty group and collects the members of the object's top
' group. It then adds every member of each other group those members belong to. All of these
' objects are removed from their old groups and put into the new one. groups_index holds the
' indices of groups made here: objects whose top group is among them are skipped, and those groups
' are left out when other groups are gathered. Only groups of the top group's direct members are
' gathered, not groups reached through them.
Imports CurveTools
Imports RhinoNestTools
Imports RMA.OpenNURBS
Imports RMA.Rhino

Namespace RhinoNest
Public Class RhinoNestUnifyGroupsCmd
    Inherits MRhinoCommand

    Public Overrides Function CommandUUID() As System.Guid
        Return New Guid("3DF4ED30-C03C-4773-954A-F881BBBCF3CD")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("UnifyGroups")
    End Function

    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("UnifyGroups")
    End Function

    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        'check license
        If GlobalFunction.license.IsValid() = False Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If

        Dim go As New MRhinoGetObject
        go.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString("选择零件;选择要统一为一个组的零件"))
        go.SetGeometryFilter(IRhinoGetObject.GEOMETRY_TYPE_FILTER.any_object)
        go.EnableSubObjectSelect(False)

        Dim res As IRhinoGet.result = go.GetObjects(1, 0)
        If go.CommandResult() <> IRhinoCommand.result.success Then
            ' The getter's own result, such as cancel, is passed on unchanged.
            Return go.CommandResult()
        End If

        If go.GetResult() <> IRhinoGet.result.[object] Then
            Return IRhinoCommand.result.failure
        End If
        Dim groups_index As New List(Of Integer)

        For i = 0 To go.ObjectCount() - 1
            Dim obj_ref As MRhinoObjRef = go.Object(i)
            Dim att As MRhinoObjectAttributes
            Dim obj As IRhinoObject = obj_ref.Object()
            att = New MRhinoObjectAttributes(obj.Attributes())
            Dim grp_index As Integer = att.TopGroup()
            ' A top group of -1 means the object is in no group, so it is left alone.
            If grp_index <> -1 Then
                If groups_index.Contains(grp_index) Then
                    Continue For
                End If

                ' The new group is made first so its index can be recorded and left out of the
                ' gathering below.
                Dim new_grp_index As Integer = context.m_doc.m_group_table.AddGroup(New OnGroup())
                groups_index.Add(new_grp_index)

                Dim grp As IRhinoGroup = context.m_doc.m_group_table(grp_index)

                Dim obj_refs As MRhinoObject() = Nothing
                grp.Members(obj_refs)

                Dim underGrps As New List(Of Integer)
                For Each obj_obj In obj_refs
                    Dim poss_grps As New Arrayint
                    ' Each member's full group list is read, including the top group itself, so it
                    ' is also gathered as an under group.
                    Dim cnt As Integer = obj_obj.Attributes().GetGroupList(poss_grps)
                    For j = 0 To poss_grps.Count() - 1
                        Dim under_grp_index As Integer = poss_grps(j)
                        If groups_index.Contains(under_grp_index) Then
                            Continue For
                        End If

                        If underGrps.Contains(under_grp_index) Then
                            Continue For
                        End If

                        underGrps.Add(under_grp_index)
                    Next
                Next

                Dim finalItemsList As New List(Of MRhinoObject)

                ' The top group's members go in directly. Members of gathered groups are added
                ' after, so the same object can appear more than once.
                finalItemsList.AddRange(obj_refs)

                For Each under_grp_index In underGrps
                    Dim under_grp As IRhinoGroup = context.m_doc.m_group_table(under_grp_index)

                    Dim members As MRhinoObject() = Nothing
                    under_grp.Members(members)
                    If members Is Nothing Then
                        Continue For
                    End If

                    finalItemsList.AddRange(members)
                Next

                For Each itemAdded In finalItemsList
                    Dim newAttributes As New MRhinoObjectAttributes(itemAdded.Attributes())
                    ' Clearing all groups before adding the new one leaves each object in the new
                    ' group only.
                    newAttributes.RemoveFromAllGroups()
                    newAttributes.AddToGroup(new_grp_index)

                    RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(New MRhinoObjRef(itemAdded), newAttributes)
                Next

            End If
        Next

        ' Success is returned even when no selected object was in a group.
        Return IRhinoCommand.result.success
    End Function
End Class
End Namespace
