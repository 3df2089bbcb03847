' Build tool of the OLE DB seam: HideOleDbTypes <source System.Data.dll> <destination>
' writes a copy of the reference assembly whose System.Data.OleDb types are non-public.
Imports Mono.Cecil

Module Program
    Sub Main(args As String())
        Using asm = AssemblyDefinition.ReadAssembly(args(0))
            For Each t In asm.MainModule.Types
                If t.Namespace = "System.Data.OleDb" Then t.IsPublic = False
            Next
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(args(1))))
            asm.Write(args(1))
        End Using
    End Sub
End Module
