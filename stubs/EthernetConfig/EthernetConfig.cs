// Stand-in for the maker's Ethernet configuration tool, a separate program that the main program
// starts from its menu Ferramentas > Ethernet Config. It is not rebuilt: its window only says so.
using System;
using System.Windows.Forms;

static class EthernetConfig
{
    [STAThread]
    static void Main()
    {
        var Janela = new Form { Text = "Ethernet Config", Width = 420, Height = 140 };
        Janela.Controls.Add(new Label
        {
            Dock = DockStyle.Fill,
            TextAlign = System.Drawing.ContentAlignment.MiddleCenter,
            Text = "Stand-in for the maker's Ethernet configuration tool (not rebuilt)."
        });
        Application.Run(Janela);
    }
}
