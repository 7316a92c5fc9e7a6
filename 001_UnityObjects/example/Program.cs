using System;
using UnityObjects;

// Runs only where the ERP's COM server is registered.
class Program
{
    static void Main()
    {
        MLibProxy lib = new MLibProxy();
        Console.WriteLine("Min(3, 7) = " + lib.Min(3, 7));
        Console.WriteLine("Max(3, 7) = " + lib.Max(3, 7));

        Table table = new Table();
        Console.WriteLine("Table name for firm 1, period 1: " + table.GetTableName(1, 1));
    }
}
