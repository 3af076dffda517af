/*
 * Drives the motors on ports C and B forward until the right motor has turned 360 degrees,
 * adjusting their power every 50 ms so both counts stay level. _Main sets the ports and limits,
 * then calls go repeatedly, and go sets the power from the current counts.
 */
using Microsoft.SmallBasic.Library;
using SmallBasicEV3Extension;
#pragma warning disable 109

internal sealed class _SmallBasicProgram
{
  static Primitive left_leg;
  static Primitive right_leg;
  static Primitive legs;
  static Primitive small_delay;
  static Primitive average_power;
  static Primitive deg;
  static Primitive rc;
  static Primitive lc;
  static Primitive diff;
  static Primitive rp;
  static Primitive lp;
  
  internal static void _Main()
  {
    Microsoft.SmallBasic.Library.Internal.SmallBasicApplication.BeginProgram();
    left_leg = (Primitive) "C";
    right_leg = (Primitive) "B";
    // Joining the two port letters gives "CB", so one call reaches both motors.
    legs = left_leg + right_leg;
    small_delay = (Primitive) 50;
    average_power = (Primitive) 15;
    deg = (Primitive) 360;
    // Zeroing the counts first makes the loop measure 360 degrees from the starting position.
    Motor.ResetCount(legs);
    
    while (Primitive.ConvertToBoolean(Motor.GetCount(right_leg) < deg))
    {
      go();
      Program.Delay(small_delay);
    }
    
    Motor.Stop(legs, (Primitive) "True");
    TextWindow.PauseIfVisible();
    Microsoft.SmallBasic.Library.Internal.SmallBasicApplication.EndProgram();
  }
  
  internal static void go()
  {
    rc = Motor.GetCount(right_leg);
    lc = Motor.GetCount(left_leg);
    // Example: rc 30 and lc 20 give diff 10, so the right motor gets power 5 and the left 25,
    // letting the lagging left motor catch up.
    diff = rc - lc;
    rp = average_power - diff;
    lp = average_power + diff;
    Motor.Start(right_leg, rp);
    Motor.Start(left_leg, lp);
  }
}
