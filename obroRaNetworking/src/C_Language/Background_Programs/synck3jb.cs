/*
 * Background program named synck3jb whose emulation is empty, so its thread ends once the
 * controller is ready.
 */
using obroRa.Networking.Models;

namespace obroRa.Networking.C_Language.Background_Programs
{
    public class synck3jb : CBackground
    {
        public synck3jb(Controller controller) : base("synck3jb", controller) {}

        protected override void Emulate()
        {
        }
    }
}
