Imports System.Data.SqlClient
Imports System.Drawing.Imaging

Namespace Utils
''' <summary>
''' Rights per user (SecurityRecht): Formname is the form's or user control's Name, Controlname a
''' named control or tool strip item below it; Recht 0 hides, 1 disables. Formname "Datenobjekt"
''' with a Type as Controlname (Recht 2) makes that object type read only. SecurityObjekt lists
''' the names that can be given rights.
''' </summary>
Public Class MySecurity

    Public Sub Set_Form_Security(ctrl As Control)
        Dim named As Dictionary(Of String, Object) = Named_Controls(ctrl)
        For Each r As DataRow In Rechte().Rows
            If String.Equals(r("Formname").ToString, ctrl.Name, StringComparison.OrdinalIgnoreCase) AndAlso
                    named.ContainsKey(r("Controlname").ToString) Then
                Select Case CInt(r("Recht"))
                    Case 0 : named(r("Controlname").ToString).Visible = False
                    Case 1 : named(r("Controlname").ToString).Enabled = False
                End Select
            End If
        Next
    End Sub

    Public Function Check_DataObjectReadonly(Type As String) As Boolean
        For Each r As DataRow In Rechte().Rows
            If String.Equals(r("Formname").ToString, "Datenobjekt", StringComparison.OrdinalIgnoreCase) AndAlso
                    String.Equals(r("Controlname").ToString, Type, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Records each named control of the form not yet in SecurityObjekt.</summary>
    Public Sub List_Form_Controls(ctrl As Control)
        Using con As New SqlConnection(Globals.sConnectionString)
            con.Open()
            Dim known As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim cmd As New SqlCommand("SELECT Controlname FROM SecurityObjekt WHERE Formname = @Formname", con)
            cmd.Parameters.AddWithValue("@Formname", ctrl.Name)
            Using rd As SqlDataReader = cmd.ExecuteReader()
                While rd.Read() : known.Add(rd(0).ToString) : End While
            End Using
            cmd.CommandText = "INSERT INTO SecurityObjekt (Formname, Controlname, Erstellt_am) VALUES (@Formname, @Controlname, CURRENT_TIMESTAMP)"
            cmd.Parameters.Add("@Controlname", SqlDbType.VarChar, 255)
            For Each name As String In Named_Controls(ctrl).Keys
                If Not known.Contains(name) Then
                    cmd.Parameters("@Controlname").Value = name
                    cmd.ExecuteNonQuery()
                End If
            Next
        End Using
    End Sub

    ''' <summary>Saves a picture of the control as TmpFilepath\Formname.png (copied from the screen).</summary>
    Public Sub Print_Screen(ctrl As Control)
        Dim r As Rectangle = Rectangle.Intersect(ctrl.RectangleToScreen(ctrl.ClientRectangle), Screen.FromControl(ctrl).Bounds)
        Using bmp As New Bitmap(Math.Max(r.Width, 1), Math.Max(r.Height, 1))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.CopyFromScreen(r.Location, Point.Empty, bmp.Size)
            End Using
            bmp.Save(IO.Path.Combine(Globals.TmpFilepath & "", ctrl.Name & ".png"), ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>The user's rights, read once per user into Globals.SecurityDaten.</summary>
    Private Function Rechte() As DataTable
        Dim name As String = "SecurityRecht_" & Globals.Mitarbeiternr
        If Not Globals.SecurityDaten.Tables.Contains(name) Then
            Dim dt As New DataTable(name)
            Using con As New SqlConnection(Globals.sConnectionString)
                Dim cmd As New SqlCommand("SELECT Formname, Controlname, Recht FROM SecurityRecht WHERE Mitarbeiternr = @Mitarbeiternr", con)
                cmd.Parameters.AddWithValue("@Mitarbeiternr", Globals.Mitarbeiternr)
                Dim da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            Globals.SecurityDaten.Tables.Add(dt)
        End If
        Return Globals.SecurityDaten.Tables(name)
    End Function

    ''' <summary>Named controls below ctrl at any depth and the items of their tool strips and menus.</summary>
    Private Function Named_Controls(ctrl As Control, Optional found As Dictionary(Of String, Object) = Nothing) As Dictionary(Of String, Object)
        If found Is Nothing Then found = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        If ctrl.ContextMenuStrip IsNot Nothing Then Add_Items(ctrl.ContextMenuStrip.Items, found)
        For Each c As Control In ctrl.Controls
            If c.Name <> "" AndAlso Not found.ContainsKey(c.Name) Then found.Add(c.Name, c)
            If TypeOf c Is ToolStrip Then Add_Items(CType(c, ToolStrip).Items, found)
            Named_Controls(c, found)
        Next
        Return found
    End Function

    Private Sub Add_Items(items As ToolStripItemCollection, found As Dictionary(Of String, Object))
        For Each i As ToolStripItem In items
            If i.Name <> "" AndAlso Not found.ContainsKey(i.Name) Then found.Add(i.Name, i)
            If TypeOf i Is ToolStripDropDownItem Then Add_Items(CType(i, ToolStripDropDownItem).DropDownItems, found)
        Next
    End Sub
End Class
End Namespace
