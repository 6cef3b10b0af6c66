// Stands in for AnyDesk, the remote-support program that MDI's "חיבור מרחוק" starts as
// AnyDesk.exe from the program's folder: it is not rebuilt, so this window only says it was
// started. start-brabelor.sh compiles it into out/AnyDesk.exe.
using System;
using System.Drawing;
using System.Windows.Forms;

static class AnyDesk
{
    [STAThread]
    static void Main()
    {
        var form = new Form { Text = "AnyDesk", ClientSize = new Size(360, 120), StartPosition = FormStartPosition.CenterScreen };
        form.Controls.Add(new Label
        {
            Dock = DockStyle.Fill,
            TextAlign = ContentAlignment.MiddleCenter,
            Text = "AnyDesk was started.\nתוכנת החיבור מרחוק הופעלה."
        });
        Application.Run(form);
    }
}
