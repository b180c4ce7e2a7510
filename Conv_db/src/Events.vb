' Declares creation entry points for the event-related tables, each taking a Short by reference
' and returning a Short. None has a body, so every function returns the Short default of 0 and
' leaves its argument untouched, and activity_create does nothing.
Option Strict Off
Option Explicit On
Module Events

    Public Function event_actions_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function registration_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function speaker_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function seating_layout_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function event_solicitor_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function organizer_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function guest_items_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function items_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function event_income_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function registration_level_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function event_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function event_guest_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function expenses_create(ByRef ctype_Renamed As Short) As Short
    End Function

    ''' <summary>
    ''' Unlike its neighbours this takes no argument and returns nothing, so a caller cannot read a
    ''' status code from it.
    ''' </summary>
    Public Sub activity_create()
    End Sub

    Public Function attendance_create(ByRef ctype_Renamed As Short) As Short
    End Function

    Public Function other_info_create(ByRef ctype_Renamed As Short) As Short
    End Function
End Module
