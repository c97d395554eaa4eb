// Stand-in for System.Data.OleDb.OleDbSchemaGuid: the two schemas the code asks for.
using System;

public class OleDbSchemaGuid
{
    public static readonly Guid Tables = new Guid("0e1d0001-0000-4000-8000-000000000001");
    public static readonly Guid Columns = new Guid("0e1d0001-0000-4000-8000-000000000002");
}
