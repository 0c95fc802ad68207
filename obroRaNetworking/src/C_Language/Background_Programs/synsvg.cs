/*
 * Registers synsvg with an empty emulation; its thread ends once the controller is ready.
 */
using obroRa.Networking.Models;

namespace obroRa.Networking.C_Language.Background_Programs
{
    public class synsvg : CBackground
    {
        public synsvg(Controller controller) : base("synsvg", controller) { }

        protected override void Emulate()
        {
        }
    }
}
