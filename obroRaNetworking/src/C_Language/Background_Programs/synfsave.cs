/*
 * Polls once per wait quantum, publishing seconds since the last save in fast_save_RunningTime;
 * after 15 minutes it saves with state 1, or on a p_Do_fsave request saves with state 2 and clears
 * the flag, each save restarting the timer.
 */
using System;
using obroRa.Networking.Models;

namespace obroRa.Networking.C_Language.Background_Programs
{
    public class synfsave : CBackground
    {
        public synfsave(Controller controller) : base("synfsave", controller) {}

        protected override void Emulate()
        {
            DateTime prev = DateTime.Now;
            while (this.Yield()) 
            {
                DateTime current = DateTime.Now;
                double tDiff = (current - prev).TotalSeconds;
                this.theController.fast_save_RunningTime = tDiff;
                // The timer check wins, so a request arriving with a timed save stays set and
                // saves again on the next pass.
                if (tDiff > 60 * 15) 
                { // 15 minutes
                    prev = current;
                    this.FastSave();
                    this.theController.fast_save_State = 1;
                } 
                else if (this.theController.p_Do_fsave) 
                {
                    prev = current;
                    this.theController.p_Do_fsave = false;
                    this.FastSave();
                    this.theController.fast_save_State = 2;
                }
            }
        }

        private void FastSave()
        {
        }
    }
}
