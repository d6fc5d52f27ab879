/*
 * Checks that the sample dialog's Open button is its AcceptButton and pulses, and that Enter and
 * Escape act through AcceptButton and CancelButton, setting the form's DialogResult to OK and then
 * Cancel.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace CsTests
{
    public class AquaSampleTests
    {
        const BindingFlags Any = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;

        [Fact]
        public void DefaultButtonPulsesAndEnterAndEscActThroughAcceptAndCancel()
        {
            var form = new Aqua_Sample.AquaSample();
            form.Show();
            try
            {
                var open = (Wildgrape.Aqua.Controls.Button)form.AcceptButton;
                var cancel = (Wildgrape.Aqua.Controls.Button)form.CancelButton;
                Assert.Equal(new[] { "Open", "Cancel" }, new[] { open.Text, cancel.Text });
                Assert.True(open.Pulse);

                // ProcessDialogKey is protected, so it is invoked by reflection. It returns true
                // for a handled key, and Form handles Enter and Escape by clicking AcceptButton
                // and CancelButton.
                var key = typeof(Form).GetMethod("ProcessDialogKey", Any);
                Assert.True((bool)key.Invoke(form, new object[] { Keys.Enter }));
                Assert.Equal(DialogResult.OK, form.DialogResult);
                Assert.True((bool)key.Invoke(form, new object[] { Keys.Escape }));
                Assert.Equal(DialogResult.Cancel, form.DialogResult);
            }
            finally
            {
                form.Dispose();
            }
        }
    }
}
