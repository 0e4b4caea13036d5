Namespace Global._Generic_Event_Handler
''' <summary>
''' One instance is shared by the panels of a host (Globals.Generic_Event_Handler): each Fire_
''' method raises the event of the same name to everyone who handles it.
''' </summary>
Public Class Generic_Event_Handler
    ''' <summary>
    ''' MainObject_Saved and MainObjectDeleted carry no form. The other events pass a form as
    ''' Object, which handlers must cast themselves.
    ''' </summary>
    Public Event MainObject_Saved(key As Integer, parentid As Integer)
    Public Event Object_saved(key As Integer, parentid As Integer, form As Object)
    Public Event MainObject_Created(key As Integer, parentid As Integer, form As Object)
    Public Event Update_Treesearch(form As Object)
    ''' <summary>
    ''' Object_Delete and Object_Deleted share a signature but are separate events: a handler of one
    ''' never hears the other.
    ''' </summary>
    Public Event Object_Delete(key As Integer, parentid As Integer, form As Object)
    Public Event MainObjectDeleted(key As Integer, parentid As Integer)
    Public Event Object_Deleted(key As Integer, parentid As Integer, form As Object)

    ''' <summary>
    ''' RaiseEvent with no handler attached does nothing. Handlers run one after another on the
    ''' calling thread before Fire_ returns, and an exception in one reaches the caller and skips
    ''' the rest.
    ''' </summary>
    Public Sub Fire_MainObject_Saved(key As Integer, parentid As Integer)
        RaiseEvent MainObject_Saved(key, parentid)
    End Sub

    Public Sub Fire_Object_saved(key As Integer, parentid As Integer, form As Object)
        RaiseEvent Object_saved(key, parentid, form)
    End Sub

    Public Sub Fire_MainObject_Created(key As Integer, parentid As Integer, form As Object)
        RaiseEvent MainObject_Created(key, parentid, form)
    End Sub

    Public Sub Fire_Update_Treesearch(form As Object)
        RaiseEvent Update_Treesearch(form)
    End Sub

    Public Sub Fire_Object_Delete(key As Integer, parentid As Integer, form As Object)
        RaiseEvent Object_Delete(key, parentid, form)
    End Sub

    Public Sub Fire_MainObjectDeleted(key As Integer, parentid As Integer)
        RaiseEvent MainObjectDeleted(key, parentid)
    End Sub

    Public Sub Fire_Object_Deleted(key As Integer, parentid As Integer, form As Object)
        RaiseEvent Object_Deleted(key, parentid, form)
    End Sub
End Class
End Namespace
