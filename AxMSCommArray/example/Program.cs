// Example host of AxMSCommArray: three MSComm controls indexed in one array, one OnComm handler
// for all of them; the host's part is raising OnComm on a member, as the control's event sink does.
using System;
using System.Windows.Forms;
using AxMSCommLib;

static class Program
{
    [STAThread]
    static void Main()
    {
        var ports = new AxMSCommArray.AxMSCommArray();
        ports.OnComm += (sender, e) => Console.WriteLine("OnComm from port index " + ports.GetIndex((AxMSComm)sender));
        for (short i = 0; i < 3; i++)
            ports.SetIndex(new AxMSComm { Name = "comPort" + i }, i);
        Console.WriteLine("ports[2] is " + ports[2].Name);
        Console.WriteLine("CanExtend an AxMSComm: " + ports.CanExtend(new AxMSComm()) + ", a TextBox: " + ports.CanExtend(new TextBox()));

        ports[2].RaiseOnComm(EventArgs.Empty);
        ports[0].RaiseOnComm(EventArgs.Empty);

        var comPort1 = ports[1];
        Console.WriteLine("ShouldSerializeIndex of comPort1: " + ports.ShouldSerializeIndex(comPort1));
        ports.ResetIndex(comPort1);
        Console.WriteLine("after ResetIndex: " + ports.ShouldSerializeIndex(comPort1));
    }
}
