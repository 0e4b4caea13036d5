' Implements the commands and event handling of the AllgMainObjekte user control. It moves or
' copies relation records selected in a grid to a destination object. It pushes the management and
' ownership values of a root record onto selected tree nodes and all their descendants, and marks
' fields that differ from the parent record in red. Most record work goes through late-bound
' objects created by Datenklasse.CreateNew, so their members are resolved only at run time.
' Check_ParentValues is rerun by the change handler of each of the four fields it compares.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar.Controls
Imports C1.Win.C1TrueDBGrid
Imports _DataClass
Imports _DataClass.DataClass
Imports _MyBeziehungen
Imports DevComponents
Imports _Generic_Event_Handler

Partial Public Class AllgMainObjekte
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

    'Wird vom Windows Form-Designer benötigt.

    Public Function Update_Beziehung(ByVal DestKey As Integer, ByVal DestType As Integer, ByVal Grid As C1TrueDBGrid, ByVal movecopy As Integer) As Object
        Dim srctype As Integer
        Dim i As Integer
        With Grid.SelectedRows
            For i = 0 To .Count - 1
                srctype = Datenklasse.Get_Selectiontype(CStr(Grid.Columns.Item("Typ").CellValue(.Item(i))))

                ' Rows that fail the check are skipped silently, so a mixed selection is only
                ' partly processed.
                If Globals.Check_Beziehung(TargetDBObject, srctype, DestType, Change_Keys) = True Then

                    'Beziehungen in der gleichen Form
                    Dim o As Object = New Object
                    Datenklasse.CreateNew(TargetDBObject, o)
                    If Change_Keys = True Then
                        'Move or Copy
                        If movecopy = 1 Then
                            'Verschieben
                            o.get_data(Grid.Columns.Item("id").CellValue(.Item(i)))

                            o.set_ObjektNr1(DestKey)
                            o.save_data() 'update database

                        Else
                            'Kopieren
                            o.get_data(Grid.Columns.Item("id").CellValue(.Item(i)))

                            ' The relation type is read from the loaded record before add_new, so
                            ' the new record gets the same type as the source relation.
                            Dim Beziehungstyp As Integer = CInt(o.ibeziehungstypnr.value)
                            o.add_new()
                            ' The copy joins DestKey to the row's mkey, and takes the description
                            ' and sequence from the grid cells rather than from the loaded record.
                            o.set_objektnr1(DestKey)
                            o.set_objektnr2(Grid.Columns.Item("mkey").CellValue(.Item(i)))
                            o.sbeschreibung = New SqlTypes.SqlString(Grid.Columns.Item("Beschreibung").CellValue(.Item(i)).ToString())
                            o.isequenz = New SqlTypes.SqlInt32(Grid.Columns.Item("sequenz").CellValue(.Item(i)))
                            o.ibeziehungstypnr = New SqlTypes.SqlInt32(Beziehungstyp)
                            o.save_data()

                        End If
                        o.dispose()

                    Else
                        ' Mirror image of the branch above: here DestKey goes into ObjektNr2 and
                        ' the grid's mkey into ObjektNr1.
                        If movecopy = 1 Then
                            'Move
                            o.get_data(Grid.Columns.Item("id").CellValue(.Item(i)))

                            o.set_ObjektNr2(DestKey)
                            o.save_data() 'update database

                        Else
                            'Copy
                            o.get_data(Grid.Columns.Item("id").CellValue(.Item(i)))

                            Dim Beziehungstyp As Integer = CInt(o.ibeziehungstypnr.value)
                            o.add_new()
                            o.set_objektnr2(DestKey)
                            o.set_objektnr1(Grid.Columns.Item("mkey").CellValue(.Item(i)))
                            o.sbeschreibung = New SqlTypes.SqlString(Grid.Columns.Item("Beschreibung").CellValue(.Item(i)).ToString())
                            o.isequenz = New SqlTypes.SqlInt32(Grid.Columns.Item("sequenz").CellValue(.Item(i)))
                            o.ibeziehungstypnr = New SqlTypes.SqlInt32(Beziehungstyp)
                            o.save_data()

                        End If
                        o.dispose()

                    End If

                End If

            Next

        End With
        'changes from child to parent
        Refresh_Beziehungen(0)

    End Function

    Private Sub TSBtnSetSecurityObject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSBtnSetSecurityObject.Click
        Dim pw As String
        pw = InputBox("Passwort:")
        ' Any other input ends the handler before the two calls on sec.
        If pw <> "<SECURITY_PASSWORD>" Then Exit Sub
        sec.List_Form_Controls(Me)
        sec.Print_Screen(Me)


    End Sub

    Private Sub AllgMainObjekte_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The same alignment runs on Paint, Resize and SizeChanged, so cbAktiv keeps the left edge
        ' of txtMutierer after any layout change.
        cbAktiv.Left = txtMutierer.Left
    End Sub

    Private Sub AllgMainObjekte_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        cbAktiv.Left = txtMutierer.Left
    End Sub

    Private Sub AllgMainObjekte_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        cbAktiv.Left = txtMutierer.Left
    End Sub

    Private Sub tsbtnReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnReport.Click

        ' Each row of Globals.Objekt whose Standardauswertung is positive and whose Objektnr maps
        ' to this control's Type starts its own default report, so several matching rows open
        ' several reports.
        Dim rep As DataRow
        For Each rep In Globals.Objekt.Rows
            ' Check mandated datarows
            If rep("Standardauswertung").ToString <> "" Then
                ' VB's And does not short-circuit, so both the number test and the type lookup run
                ' for every non-empty row.
                If rep("Standardauswertung") > 0 And Datenklasse.Get_SelectionTypeText(rep("Objektnr")) = Me.Type Then
                    Dim reptmp As New _FRReporting._FRReporting
                    reptmp.ConnectionString = Globals.sConnectionString
                    reptmp.Mitarbeiternr = Globals.Mitarbeiternr
                    reptmp.TempFilePath = Globals.TmpFilepath
                    ' Paramobject names a text box directly inside GroupBox2, and its text becomes
                    ' the report parameter value.
                    Dim ctrl As TextBox = getControlFromName(GroupBox2, rep("Paramobject"))

                    reptmp.DefaultReport(CInt(rep("Standardauswertung").ToString), rep("Parameter").ToString, ctrl.Text, Me.ParentForm.MdiParent)


                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Searches only the direct children of containerObj and ignores case and surrounding spaces,
    ''' so "TXTNAME " matches txtName. Any exception is swallowed, and when nothing matches the
    ''' function returns Nothing.
    ''' </summary>
    Public Function getControlFromName(ByRef containerObj As Object, ByVal name As String) As Control
        Dim ctrl As Control
        Try
            For Each ctrl In containerObj.Controls
                If ctrl.Name.ToUpper.Trim = name.ToUpper.Trim Then
                    Return ctrl
                End If
            Next
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Depth-first search by exact, case-sensitive name. It checks each child before descending
    ''' into it and returns the first match in that order, or Nothing.
    ''' </summary>
    Private Function FindControl(ByVal ControlName As String, ByVal CurrentControl As Control) As Control
        For Each FoundControl As Control In CurrentControl.Controls
            If FoundControl.Name = ControlName Then
                Return FoundControl

            Else
                FoundControl = FindControl(ControlName, FoundControl)
                If Not FoundControl Is Nothing Then
                    Return FoundControl
                End If
            End If
        Next
    End Function

    Private Sub tsbtncopy1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtncopy1.Click

        ' Copies the main identifier for the Funktionen and Zugang types; for any other type the
        ' clipboard is left unchanged.
        Select Case Datenklasse.Get_Selectiontype(Me.Type)
            Case _DataClass.DataClass.Struktur_Selectiontype.Funktionen
                Clipboard.SetText(Me.txtFunktionsstelle.Text)

            Case _DataClass.DataClass.Struktur_Selectiontype.Zugang
                Clipboard.SetText(Me.txtTGNummer.Text)
        End Select


    End Sub

    Private Sub tsbtnCopy2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnCopy2.Click
        ' Same type switch as tsbtncopy1, but adds the name or designation after a single space.
        Select Case Datenklasse.Get_Selectiontype(Me.Type)
            Case _DataClass.DataClass.Struktur_Selectiontype.Funktionen
                Clipboard.SetText(Me.txtFunktionsstelle.Text + " " + Me.txtBezeichnung.Text)


            Case _DataClass.DataClass.Struktur_Selectiontype.Zugang
                Clipboard.SetText(Me.txtTGNummer.Text + " " + Me.txtName.Text)
        End Select

    End Sub

    Private Sub cbboxVerwaltungMit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbboxVerwaltungMit.SelectedIndexChanged
        Check_ParentValues()

    End Sub
    ''' <summary>
    ''' Builds the data class named "_DataClass.db." + Type at run time and loads the parent record.
    ''' It then returns that object's parent value table. If creation fails, the errors are
    ''' swallowed and the result is Nothing.
    ''' </summary>
    Public Function Get_Parentvalues() As DataTable

        'Compare Values with Parents
        Dim o As Object = New Object
        Dim ParentId As Integer = DBObject.iparentid.value
        Try
            Datenklasse.CreateNew("_DataClass.db." + Type, o)
            o.get_data(ParentId)
        Catch ex As Exception
        End Try
        Try

            Return o.Get_ParentValues(ParentId)
        Catch ex As Exception

        Finally

        End Try
    End Function
    Public Sub Check_ParentValues()
        ' All four labels are reset first, so a failure part-way through leaves the remaining
        ' labels black rather than showing stale red.
        lblDateneigentuemer.ForeColor = Color.Black
        lblVerwaltungDurch.ForeColor = Color.Black
        lblVerwaltungMit.ForeColor = Color.Black
        lblSequenz.ForeColor = Color.Black

        Dim o As Object = New Object
        Dim ParentId As Integer = DBObject.iparentid.value
        Try
            Datenklasse.CreateNew("_DataClass.db." + Type, o)
            o.get_data(ParentId)
            'check isequenz
            If txtSequenz.Value <> o.isequenz.value Then
                lblSequenz.ForeColor = Color.Red
            Else
                lblSequenz.ForeColor = Color.Black
            End If
        Catch ex As Exception
        End Try
        Try

            ' Row 0 holds the parent values in this column order: 0 is Verwaltung mit, 1 is
            ' Verwaltung durch, 2 is Dateneigentuemer. With a row of (5, 7, 9) and owner 3
            ' selected, only the owner label turns red.
            Dim dt As DataTable = o.Get_ParentValues(ParentId)
            ' A selected owner of -1 or less is never flagged, so an unset owner stays black
            ' whatever the parent holds.
            If cbboxDateneigentuemer.SelectedValue <> dt.Rows(0).Item(2) And cbboxDateneigentuemer.SelectedValue > -1 Then

                lblDateneigentuemer.ForeColor = Color.Red
            Else
                lblDateneigentuemer.ForeColor = Color.Black
            End If
            If cbboxVerwaltungDurch.SelectedValue <> dt.Rows(0).Item(1) Then
                lblVerwaltungDurch.ForeColor = Color.Red
            Else
                lblVerwaltungDurch.ForeColor = Color.Black
            End If
            If cbboxVerwaltungMit.SelectedValue <> dt.Rows(0).Item(0) Then
                lblVerwaltungMit.ForeColor = Color.Red
            Else
                lblVerwaltungMit.ForeColor = Color.Black
            End If
            dt.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub cbboxVerwaltungDurch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbboxVerwaltungDurch.SelectedIndexChanged
        Check_ParentValues()
    End Sub

    Private Sub cbboxDateneigentuemer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbboxDateneigentuemer.SelectedIndexChanged
        Check_ParentValues()
    End Sub

    Private Sub txtSequenz_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSequenz.ValueChanged
        Check_ParentValues()

    End Sub

    Public Sub Sync_Beziehungen(ByVal RootElement As Integer, ByVal type As String, ByRef tree As DevComponents.AdvTree.AdvTree)
        ' Collects the Tag keys of each selected node's descendants first and then of the node
        ' itself. Overlapping selections can therefore put a key into the list more than once.
        Dim li As List(Of String) = New List(Of String)
        Dim li_tmp As List(Of String)
        For Each DestinationNode As Node In tree.SelectedNodes
            'check children if existing
            li_tmp = GetChildren(DestinationNode)
            For i = 0 To li_tmp.Count - 1
                li.Add(li_tmp(i))
            Next
            li.Add(CStr(DestinationNode.Tag))


        Next
        ' The type is matched case-insensitively; types other than these three change nothing.
        Select Case UCase(type)
            Case "BERECHTIGUNG"
                Dim root As _DataClass.db.Berechtigung = New _DataClass.db.Berechtigung
                root.Get_Data(RootElement)
                ' The root values are copied into locals before the loop because the same object
                ' is reloaded with each destination record.
                Dim rootverwaltungdurch As Integer = root.Get_Verwaltung_Durch()
                Dim rootverwaltungmit As Integer = root.Get_Verwaltung_mit()
                Dim rootdateneigentuemer As Integer = root.Get_Dateneigentuemer()
                For Each DestinationElement In li
                    Dim destverwaltungdurch, destverwaltungmit, destdateneigentuemer As Integer
                    root.Get_Data(CInt(DestinationElement))
                    destverwaltungdurch = root.Get_Verwaltung_Durch()
                    destverwaltungmit = root.Get_Verwaltung_mit()
                    destdateneigentuemer = root.Get_Dateneigentuemer()
                    ' Each setter receives both the root value and the destination's current
                    ' value.
                    root.Set_Verwaltung_Durch(rootverwaltungdurch, destverwaltungdurch)
                    root.Set_Verwaltung_mit(rootverwaltungmit, destverwaltungmit)
                    root.Set_Dateneigentuemer(rootdateneigentuemer, destdateneigentuemer)
                Next

            Case "PLATTFORM"
                Dim root As _DataClass.db.Plattform = New _DataClass.db.Plattform
                root.Get_Data(RootElement)
                Dim rootverwaltungdurch As Integer = root.Get_Verwaltung_Durch()
                Dim rootverwaltungmit As Integer = root.Get_Verwaltung_mit()
                Dim rootdateneigentuemer As Integer = root.Get_Dateneigentuemer()
                For Each DestinationElement In li
                    Dim destverwaltungdurch, destverwaltungmit, destdateneigentuemer As Integer
                    root.Get_Data(CInt(DestinationElement))
                    destverwaltungdurch = root.Get_Verwaltung_Durch()
                    destverwaltungmit = root.Get_Verwaltung_mit()
                    destdateneigentuemer = root.Get_Dateneigentuemer()
                    root.Set_Verwaltung_Durch(rootverwaltungdurch, destverwaltungdurch)
                    root.Set_Verwaltung_mit(rootverwaltungmit, destverwaltungmit)
                    root.Set_Dateneigentuemer(rootdateneigentuemer, destdateneigentuemer)
                Next

            Case "SERVER"
                Dim root As _DataClass.db.Server = New _DataClass.db.Server
                root.Get_Data(RootElement)
                Dim rootverwaltungdurch As Integer = root.Get_Verwaltung_Durch()
                Dim rootverwaltungmit As Integer = root.Get_Verwaltung_mit()
                Dim rootdateneigentuemer As Integer = root.Get_Dateneigentuemer()
                For Each DestinationElement In li
                    Dim destverwaltungdurch, destverwaltungmit, destdateneigentuemer As Integer
                    root.Get_Data(DestinationElement)
                    destverwaltungdurch = root.Get_Verwaltung_Durch()
                    destverwaltungmit = root.Get_Verwaltung_mit()
                    destdateneigentuemer = root.Get_Dateneigentuemer()
                    root.Set_Verwaltung_Durch(rootverwaltungdurch, destverwaltungdurch)
                    root.Set_Verwaltung_mit(rootverwaltungmit, destverwaltungmit)
                    root.Set_Dateneigentuemer(rootdateneigentuemer, destdateneigentuemer)
                Next

        End Select

    End Sub

    Function GetChildren(ByVal parentNode As Node) As List(Of String)
        Dim retval As List(Of String) = New List(Of String)
        ' Returns the Tag keys of all descendants in depth-first pre-order, without the parent
        ' node itself.
        GetAllChildren(parentNode, retval)
        Return retval

    End Function

    Sub GetAllChildren(ByVal parentNode As Node, ByVal nodes As List(Of String))
        ' Recurse through all child nodes.
        Dim child As Node
        For Each child In parentNode.Nodes
            nodes.Add(CStr(child.Tag))
            GetAllChildren(child, nodes)
        Next child
    End Sub
    ''' <summary>
    ''' Same recursion for Windows Forms TreeNode trees.
    ''' </summary>
    Sub GetAllChildren(ByVal parentNode As TreeNode, ByVal nodes As List(Of String))
        ' Recurse through all child nodes.
        Dim child As TreeNode
        For Each child In parentNode.Nodes
            nodes.Add(CStr(child.Tag))
            GetAllChildren(child, nodes)
        Next child
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub KopierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KopierenToolStripMenuItem.Click
        ' Copies the primary key shown in txtPrimaryKey.
        Clipboard.SetText(txtPrimaryKey.Text)

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub dtPickernaechstePruefung_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtPickernaechstePruefung.ValueChanged
        ' Mirrors the picked date into the text box as a short date in the current culture's
        ' format.
        txtnaechstePruefung.Text = dtPickernaechstePruefung.Value.ToShortDateString
    End Sub

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is disposed only on an explicit Dispose call, not during
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally, so the base control is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
