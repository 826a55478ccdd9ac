''' <summary>
''' Shared module of constants: a main section name and display name, a numeric index and a section
''' name for each item category plus an across-category slot and a total slot, and two writable
''' module-level values.
''' </summary>
Module Globals_Renamed
    Public Const m_section_main As String = "EliminateDuplicates"
    Public Const m_friendlyName As String = "Eliminate Duplicates"

    ''' <summary>
    ''' Indices run consecutively from 0 to 8, so m_totalIndex (8) sits one past the last category
    ''' slot m_acrossIndex (7).
    ''' </summary>
    Public Const m_emailIndex As Short = 0
    Public Const m_contactsIndex As Short = 1
    Public Const m_appointmentsIndex As Short = 2
    Public Const m_tasksIndex As Short = 3
    Public Const m_notesIndex As Short = 4
    Public Const m_journalsIndex As Short = 5
    Public Const m_postsIndex As Short = 6
    Public Const m_acrossIndex As Short = 7
    Public Const m_totalIndex As Short = 8

    Public Const m_section_bundle As String = "DuplicateEliminatorBundle"
    Public Const m_section_email As String = "DuplicateEmailEliminator"
    Public Const m_section_contacts As String = "DuplicateContactsEliminator"
    Public Const m_section_appointments As String = "DuplicateAppointmentsEliminator"
    Public Const m_section_tasks As String = "DuplicateEliminatorTasks"
    Public Const m_section_notes As String = "DuplicateEliminatorNotes"
    Public Const m_section_journals As String = "DuplicateEliminatorJournals"
    Public Const m_section_posts As String = "DuplicateEliminatorPosts"
    Public Const m_section_across As String = "DuplicateEliminatorAcross"

    ''' <summary>
    ''' Public and writable, so any code may switch it to another section name; it starts as
    ''' m_section_main.
    ''' </summary>
    Public m_section As String = m_section_main

    Public Const m_demoLimit As Integer = 10
    ''' <summary>
    ''' Not assigned here, so it starts at 0, the Visual Basic default for Integer.
    ''' </summary>
    Public m_everyOccurrence As Integer
End Module
