''' <summary>
''' The program's icon, embedded from app.ico.
''' </summary>
Friend Module IconProvider
    Friend ReadOnly app As New Icon(GetType(IconProvider).Assembly.GetManifestResourceStream("Start_Menu_Frequent_Programs.app.ico"))
End Module
