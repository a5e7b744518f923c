/*
 * Checks limit values entered for a client against fixed rules and reports each rejection through
 * MessageHelper.Show, passing along the optional control the caller supplies. Three methods test a
 * flag-style value against a single upper bound. Two apply one rule whatever the periodicity,
 * using the periodicity only in the message. The other nine switch on a periodicity code from 1 to
 * 19 to choose the rule. Each method returns true when the value passes, and shows a message and
 * returns false when it fails; the switch methods return false with no message for an unknown
 * periodicity. The class keeps no state, so the checks can run in any order.
 */
using AppControls;

namespace FenraTo.Master.ClientMaster.FrontEndLimits
{
    /// <summary>
    /// Declares no fields, so one instance can serve every check, and each result depends only on
    /// the arguments of that call.
    /// </summary>
    public class GlobalSettingHelper
    {
        /// <summary>
        /// Rejects only values above 1, so everything up to and including 1 passes: 0 and 1, but
        /// also 0.5 and -3. For example, 2 shows the margin message and returns false. The optional
        /// control is only forwarded to MessageHelper.Show.
        /// </summary>
        public bool ValidateMarginAllowed(double order, System.Windows.Controls.Control txt = null)
        {
            // Starts false and becomes true only on the accepting branch, so the result is true
            // exactly when no message was shown.
            bool isValid = false;
            // The argument is already a double, so the conversion gives back the same value. A NaN
            // makes the greater-than test false and therefore takes the accepting branch.
            if (System.Convert.ToDouble(order) > 1)
                MessageHelper.Show("Margin Allowed Should have value 0 or 1", "Message", txt);
            else
                isValid = true;
            // A true result means the value was 1 or less; a false result means the user has
            // already seen the message.
            return isValid;
        }

        /// <summary>
        /// Uses the same single upper bound as ValidateMarginAllowed, with its own message: 1
        /// passes, 1.01 fails, and any negative value passes.
        /// </summary>
        public bool ValidateDeliveryAllowed(double order, System.Windows.Controls.Control txt = null)
        {
            bool isValid = false;
            // The comparison is strict, so exactly 1 falls on the accepting side; only values such
            // as 1.5 or 2 reach the message.
            if (System.Convert.ToDouble(order) > 1)
                MessageHelper.Show("Delivery Allowed Should have value 0 or 1", "Message", txt);
            else
                isValid = true;
            return isValid;
        }

        /// <summary>
        /// Uses the same rule as the two methods above, rejecting only values greater than 1, but
        /// its message names no field.
        /// </summary>
        public bool ValidatTZTAllowed(double order, System.Windows.Controls.Control txt = null)
        {
            bool isValid = false;
            // For example, 0 and 1 return true with no message, while 5 shows the message and
            // returns false.
            if (System.Convert.ToDouble(order) > 1)
                MessageHelper.Show("Allowed Should have value 0 or 1", "Message", txt);
            else
                isValid = true;
            return isValid;
        }
        /// <summary>
        /// Chooses one of four tests by periodicity. Periodicities 1 and 6 need zero or above.
        /// Periodicities 2 and 12 need exactly -1 or zero and above. Periodicities 3 to 5, 13 and
        /// 15 to 19 need -1 or above but not zero. Periodicities 7 to 11 and 14 reject only zero. A
        /// failing value shows that case's message and returns false.
        /// </summary>
        public bool ValidateGrossMultiplier(int periodicity, double geMultiplier, System.Windows.Controls.Control txt = null)
        {
            // A periodicity with no case label, such as 0 or 20, leaves this false, so the call
            // returns false without showing anything.
            bool isValid = false;
            // Each case holds its own copy of the test and message, so a rule changed in one case
            // does not reach any other periodicity.
            switch (periodicity)
            {
                case 1:
                    // Rejects every negative value, -1 included, so 0 and 2.5 pass while -1 and
                    // -0.1 fail.
                    if (geMultiplier < 0)
                        MessageHelper.Show("Gross Multiplier should be greater than Zero for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    // Allows -1 as a single special value next to zero and above. For -1 the
                    // second test is false, so it passes; for -0.5 or -2 both tests are true, so
                    // they fail.
                    if (geMultiplier < 0 && geMultiplier != -1)
                        MessageHelper.Show("Gross Multiplier should be greater than Zero or Equal to -1 for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    // Rejects zero and anything below -1. Trace: 0 fails on the first test, -1.5
                    // fails on the second, and -1, -0.5 and 3 pass. The equality is exact, so a
                    // small non-zero value such as 0.0001 passes.
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    // Periodicities 4 and 5 repeat the periodicity 3 test, each with its own
                    // message.
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 5:
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    // Same test as periodicity 1: zero passes, any negative value, -1 included,
                    // fails.
                    if (geMultiplier < 0)
                        MessageHelper.Show("Gross Multiplier should be greater than Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    // Only an exact zero fails here, so any negative value, even -100, passes.
                    // Periodicities 8 to 11 and 14 use this same test.
                    if (geMultiplier == 0)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    if (geMultiplier == 0)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    if (geMultiplier == 0)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (geMultiplier == 0)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    if (geMultiplier == 0)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 12:                    
                    // Same test as periodicity 2: exactly -1 or any value of zero and above.
                    if (geMultiplier < 0 && geMultiplier != -1)
                        MessageHelper.Show("Gross Multiplier should be greater than Zero or Equal to -1 for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    // Periodicities 13 and 15 to 19 use the periodicity 3 test, so -1 and
                    // fractions between -1 and 0 pass while 0 and values below -1 fail.
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or less than -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    // Like periodicities 7 to 11, only zero is rejected for periodicity 14.
                    if (geMultiplier == 0)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or less than -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or less than -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or less than -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or less than -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (geMultiplier == 0 || geMultiplier < -1)
                        MessageHelper.Show("Gross Multiplier cannot be Equal to Zero or less than -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }
            // True only if a case matched and its test accepted the value.
            return isValid;

        }

        /// <summary>
        /// The accepted set depends on periodicity. Periodicities 1, 2, 7, 12 and 14 need -1 or
        /// above. Periodicities 3 to 5, 13 and 15 to 19 also exclude zero. Periodicity 6 needs zero
        /// or above, and periodicities 8 to 11 reject only zero.
        /// </summary>
        public bool ValidateNetExposer(int periodicity, double NEMultiplier, System.Windows.Controls.Control txt = null)
        {
            // Each accepting branch below sets this to true; a failing branch shows its message
            // and leaves it false.
            bool isValid = false;
            // A periodicity outside 1 to 19 has no case label in this switch. It falls through with
            // the flag still false, so the call returns false and no message is shown.
            switch (periodicity)
            {
                case 1:
                    // The test is strict, so -1 itself passes along with 0 and every positive
                    // value, while -1.01 fails.
                    if (NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Less than -1 for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    if (NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Less than -1 for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    // Trace: 0 fails on the first test; -0.5 is neither zero nor below -1 and
                    // passes; -3 fails on the second test.
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;               

                case 5:
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    // Unlike periodicities 1 and 2, -1 fails here because any value below zero is
                    // rejected; 0 passes.
                    if (NEMultiplier < 0)
                        MessageHelper.Show("Net Exposure Multiplier should be greater than Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    if (NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Less than -1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    // Only an exact zero fails, so -7 and 0.5 both pass.
                    if (NEMultiplier == 0)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    if (NEMultiplier == 0)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (NEMultiplier == 0)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    if (NEMultiplier == 0)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 12:                 
                    // Periodicity 12 uses the periodicity 1 test, so zero passes and -1 is the
                    // lowest value accepted.
                    if (NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Less than -1 for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or less than -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    // Periodicity 14 uses the same test as 7, accepting zero as well as -1.
                    if (NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Less than -1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or less than -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or less than -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or less than -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or less than -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (NEMultiplier == 0 || NEMultiplier < -1)
                        MessageHelper.Show("Net Exposure Multiplier cannot be Equal to Zero or less than -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }
            // Remains false when no case matched.
            return isValid;
        }

        /// <summary>
        /// Uses the same test in every case as ValidatePendingOrder: -1 or zero and above for 1, 2
        /// and 12; zero and above for 6; any non-zero value for 7 to 11 and 14; and -1 or above but
        /// not zero for 3 to 5, 13 and 15 to 19. Compared with ValidateGrossMultiplier, only
        /// periodicity 1 differs, because -1 passes here.
        /// </summary>
        public bool ValidateNetSell(int periodicity, double NSMultiplier, System.Windows.Controls.Control txt = null)
        {
            // Stays false for a periodicity outside 1 to 19, which returns false with no message.
            bool isValid = false;
            switch (periodicity)
            {
                case 1:
                    // Trace: -1 makes the first test true and the second false, so the value
                    // passes; -0.25 makes both true and fails; 0 makes the first false and passes.
                    if (NSMultiplier < 0 && NSMultiplier != -1)
                        MessageHelper.Show("Net Sales Multiplier should be greater than Zero or Equal to -1 for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    if (NSMultiplier < 0 && NSMultiplier != -1)
                        MessageHelper.Show("Net Sales Multiplier should be greater than Zero or Equal to -1 for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    // The | operator evaluates both comparisons, but because each side is a plain
                    // comparison the result is the same as with ||: 0 and -2 fail, while -1 and 3
                    // pass.
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 5:
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    // Zero passes and any negative value fails, so -1 is rejected for periodicity
                    // 6.
                    if (NSMultiplier < 0)
                        MessageHelper.Show("Net Sales Multiplier should be greater than Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    // Only zero is rejected; -5 passes. Periodicities 8 to 11 and 14 share this
                    // test.
                    if (NSMultiplier == 0)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    if (NSMultiplier == 0)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    if (NSMultiplier == 0)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (NSMultiplier == 0)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    if (NSMultiplier == 0)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 12:                
                    // Periodicity 12 accepts -1 or zero and above, as periodicities 1 and 2 do.
                    if (NSMultiplier < 0 && NSMultiplier != -1)
                        MessageHelper.Show("Net Sales Multiplier should be greater than Zero or Equal to -1 for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or less than -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    // Periodicity 14 accepts any non-zero value, negatives below -1 included.
                    if (NSMultiplier == 0)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    // Periodicities 15 to 19 reject zero and values below -1, as periodicity 3
                    // does.
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or less than -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or less than -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or less than -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or less than -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (NSMultiplier == 0 | NSMultiplier < -1)
                        MessageHelper.Show("Net Sales Multiplier cannot be Equal to Zero or less than -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }
            // False either when the value failed its case's test or when no case matched.
            return isValid;
        }

        /// <summary>
        /// Uses only two tests. Periodicities 1, 2, 6 and 12 accept -1 and above. Every other
        /// periodicity up to 19 accepts -1 and above but not zero. So zero passes only for 1, 2, 6
        /// and 12.
        /// </summary>
        public bool ValidateTurnOver(int periodicity, double TurnOverMultiplier, System.Windows.Controls.Control txt = null)
        {
            // No case label matches a periodicity outside 1 to 19, so this stays false and no
            // message is shown.
            bool isValid = false;
            switch (periodicity)
            {
                case 1:
                    // Strict comparison: -1 passes, -1.5 fails, and zero passes.
                    if (TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Less than -1 for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    if (TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Less than -1 for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    // 0 fails on the first comparison and -2 on the second; -0.5 and 10 pass.
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 5:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    // Periodicity 6 uses the -1 and above test here, whereas every other
                    // periodicity switch in this class rejects -1 for periodicity 6.
                    if (TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Less than -1 for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    // From periodicity 7 on, zero is rejected here, while the gross, net sales and
                    // pending order checks reject only zero for 7 to 11 and let values below -1
                    // through.
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 12:
                    // Periodicity 12 goes back to the -1 and above test, so zero passes.
                    if (TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Less than -1 for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or less than -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    // Periodicity 14 also excludes zero and values below -1 here.
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or less than -1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or less than -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or less than -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or less than -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or less than -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (TurnOverMultiplier == 0 | TurnOverMultiplier < -1)
                        MessageHelper.Show("Turnover Multiplier cannot be Equal to Zero or less than -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }
            // True only for a matched case whose test passed.
            return isValid;
        }

        /// <summary>
        /// Applies the same test in every case as ValidateNetSell, with messages that name the
        /// pending order field instead.
        /// </summary>
        public bool ValidatePendingOrder(int periodicity, double POrderMultiplier, System.Windows.Controls.Control txt = null)
        {
            // A periodicity without a case label leaves this false, so the caller gets false and
            // no message.
            bool isValid = false;
            switch (periodicity)
            {
                case 1:
                    // Trace: -1 passes because the second test is false; -0.5 fails because both
                    // tests are true; 0 passes.
                    if (POrderMultiplier < 0 && POrderMultiplier != -1)
                        MessageHelper.Show("Pending Order Multiplier should be greater than Zero or Equal to -1 for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    if (POrderMultiplier < 0 && POrderMultiplier != -1)
                        MessageHelper.Show("Pending Order Multiplier should be greater than Zero or Equal to -1 for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    // Rejects 0 and anything below -1, so -1 and -0.5 are accepted.
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 5:
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or Less than -1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    // Any negative value, -1 included, fails; zero passes.
                    if (POrderMultiplier < 0)
                        MessageHelper.Show("Pending Order Multiplier should be greater than Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    // Only an exact zero fails; any negative value is accepted.
                    if (POrderMultiplier == 0)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    if (POrderMultiplier == 0)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    if (POrderMultiplier == 0)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (POrderMultiplier == 0)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    if (POrderMultiplier == 0)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 12:                
                    // Periodicity 12 allows -1 or zero and above, as periodicities 1 and 2 do.
                    if (POrderMultiplier < 0 && POrderMultiplier != -1)
                        MessageHelper.Show("Pending Order Multiplier should be greater than Zero or Equal to -1 for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or less than -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    // Periodicity 14 rejects only zero, matching periodicities 7 to 11.
                    if (POrderMultiplier == 0)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    // Periodicities 15 to 19 use the periodicity 3 test.
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or less than -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or less than -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or less than -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or less than -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (POrderMultiplier == 0 | POrderMultiplier < -1)
                        MessageHelper.Show("Pending Order Multiplier cannot be Equal to Zero or less than -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }
            return isValid;
        }

        /// <summary>
        /// Switches between three tests. Periodicities 1, 2, 6, 9, 10 and 12 need a value strictly
        /// above zero. Periodicities 4, 5 and 8 accept exactly -1 and nothing else. Periodicities
        /// 3, 7, 11 and 13 to 19 need -1 or above but not zero.
        /// </summary>
        public bool ValidateNetQuantity(int periodicity, double NQLimit, System.Windows.Controls.Control txt = null)
        {
            // Remains false for a periodicity outside 1 to 19, returning false without a message.
            bool isValid = false;
            switch (periodicity)
            {
                case 1:
                    // With <=, zero fails as well as every negative value, -1 included: 0.5
                    // passes, while 0 and -1 fail.
                    if (NQLimit <= 0)
                        MessageHelper.Show("Net Quantity Limit should be greater than Zero for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    if (NQLimit <= 0)
                        MessageHelper.Show("Net Quantity Limit should be greater than Zero for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    // Here -1 passes even though it fails for periodicities 1 and 2; 0 and -1.5
                    // fail.
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    // Any value other than exactly -1 fails, so even 100 is rejected. The equality
                    // is exact, so a value such as -0.9999999 also fails.
                    if (NQLimit != -1)
                        MessageHelper.Show("Net Quantity Limit should be equal to -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 5:
                    if (NQLimit != -1)
                        MessageHelper.Show("Net Quantity Limit should be equal to -1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    // Periodicity 6 needs a value strictly above zero, like periodicities 1 and 2.
                    if (NQLimit <= 0)
                        MessageHelper.Show("Net Quantity Limit should be greater than Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    // Periodicity 7 accepts -1 and non-zero values from -1 upward.
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    // Periodicity 8 accepts only -1, like periodicities 4 and 5.
                    if (NQLimit != -1)
                        MessageHelper.Show("Net Quantity Limit should be equal to -1 for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    // Periodicities 9 and 10 need a value strictly above zero.
                    if (NQLimit <= 0)
                        MessageHelper.Show("Net Quantity Limit should be greater than Zero for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (NQLimit <= 0)
                        MessageHelper.Show("Net Quantity Limit should be greater than Zero for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    // Periodicity 11 accepts -1 or any non-zero value above -1.
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 12:                
                    // Periodicity 12 needs a value strictly above zero, so -1 fails here.
                    if (NQLimit <= 0)
                        MessageHelper.Show("Net Quantity Limit should be greater than Zero for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    // Periodicities 13 to 19 use the same test as periodicity 3.
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (NQLimit == 0 || NQLimit < -1)
                        MessageHelper.Show("Net Quantity Limit cannot be Equal to Zero or Less than -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }
            // True only when a matched case accepted the value.
            return isValid;
        }

        /// <summary>
        /// Uses the periodicity only in the message text, so the same bounds apply to every
        /// periodicity, including values outside 1 to 19. Every value from -1 to 9999.9999
        /// inclusive passes, so 0 and -0.5 are accepted along with -1.
        /// </summary>
        public bool ValidateNetPosition(int periodicity, double NPMultiplier, System.Windows.Controls.Control txt = null)
        {
            // Trace: -1.2 fails the first comparison; 10000 fails the second; 9999.9999 passes
            // because the comparison is strict. The | operator evaluates both sides and gives the
            // same result as || here.
            if (NPMultiplier < -1 | NPMultiplier > 9999.9999)
            {
                // The int periodicity is turned into text by string concatenation, so periodicity
                // 7 gives a message ending in "Periodicity 7".
                MessageHelper.Show("Net Position Multiplier has to be either -1 or less than 9999.9999 for Periodicity " + periodicity + "", "Message", txt);
                // Returns at once instead of using a flag, because there is no switch to fall out
                // of.
                return false;
            }
            else
                return true;
        }

        /// <summary>
        /// Periodicities 1 to 3, 6, 7, 9, 10 and 12 need a value strictly above zero. Periodicities
        /// 4, 5 and 8 accept only -1. Periodicities 11, 13 and 15 to 19 need -1 or above but not
        /// zero. Periodicity 14 accepts -1 and above and is the only one here where zero passes.
        /// </summary>
        public bool ValidateSingleLimit(int periodicity, double SingleTrnLimit, System.Windows.Controls.Control txt = null)
        {
            // An unmatched periodicity leaves this false, giving false with no message.
            bool isValid = false;
            switch (periodicity)
            {
                case 1:
                    // With <=, zero and every negative value fail: 1 passes, while 0 and -1 fail.
                    if (SingleTrnLimit <= 0)
                        MessageHelper.Show("Single Transaction Limit should be greater than Zero for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    if (SingleTrnLimit <= 0)
                        MessageHelper.Show("Single Transaction Limit should be greater than Zero for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    if (SingleTrnLimit <= 0)
                        MessageHelper.Show("Single Transaction Limit should be greater than Zero for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    // Exactly -1 is the only value accepted for periodicity 4; a positive limit
                    // such as 500 fails.
                    if (SingleTrnLimit != -1)
                        MessageHelper.Show("Single Transaction Limit should be equal to -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 5:
                    if (SingleTrnLimit != -1)
                        MessageHelper.Show("Single Transaction Limit should be equal to -1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    if (SingleTrnLimit <= 0)
                        MessageHelper.Show("Single Transaction Limit should be greater than Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    if (SingleTrnLimit <= 0)
                        MessageHelper.Show("Single Transaction Limit should be greater than Zero for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    // Periodicity 8 also accepts only -1.
                    if (SingleTrnLimit != -1)
                        MessageHelper.Show("Single Transaction Limit should be equal to -1 for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    if (SingleTrnLimit <= 0)
                        MessageHelper.Show("Single Transaction Limit should be greater than Zero for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (SingleTrnLimit <= 0)
                        MessageHelper.Show("Single Transaction Limit should be greater than Zero for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    // Trace: 0 fails the first comparison, -3 fails the second, and -1 and 250
                    // pass.
                    if (SingleTrnLimit == 0 | SingleTrnLimit < -1)
                        MessageHelper.Show("Single Transaction Limit cannot be Equal to Zero or Less than -1 for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 12:
                    if (SingleTrnLimit <= 0)
                        MessageHelper.Show("Single Transaction Limit should be greater than Zero for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    if (SingleTrnLimit == 0 | SingleTrnLimit < -1)
                        MessageHelper.Show("Single Transaction Limit cannot be Equal to Zero or Less than -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    // Only values below -1 fail, so 0 passes for periodicity 14 though it fails
                    // for every other periodicity in this method.
                    if (SingleTrnLimit < -1)
                        MessageHelper.Show("Single Transaction Limit should be greater or Equal to -1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    // Periodicities 15 to 19 use the periodicity 11 test.
                    if (SingleTrnLimit == 0 | SingleTrnLimit < -1)
                        MessageHelper.Show("Single Transaction Limit cannot be Equal to Zero or Less than -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (SingleTrnLimit == 0 | SingleTrnLimit < -1)
                        MessageHelper.Show("Single Transaction Limit cannot be Equal to Zero or Less than -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (SingleTrnLimit == 0 | SingleTrnLimit < -1)
                        MessageHelper.Show("Single Transaction Limit cannot be Equal to Zero or Less than -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (SingleTrnLimit == 0 | SingleTrnLimit < -1)
                        MessageHelper.Show("Single Transaction Limit cannot be Equal to Zero or Less than -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (SingleTrnLimit == 0 | SingleTrnLimit < -1)
                        MessageHelper.Show("Single Transaction Limit cannot be Equal to Zero or Less than -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }
            // False when the value failed its test or no case matched.
            return isValid;
        }

        /// <summary>
        /// Applies the same test in every case as ValidateSingleLimit and differs only in the field
        /// named in the messages. A change to a rule in one method is not seen by the other.
        /// </summary>
        public bool ValidateSingleQuantity(int periodicity, double SingleTrnQty, System.Windows.Controls.Control txt = null)
        {
            // Stays false for any periodicity outside 1 to 19, with no message shown.
            bool isValid = false;
            switch (periodicity)
            {
                case 1:
                    // Zero and all negative values fail; 0.5 passes.
                    if (SingleTrnQty <= 0)
                        MessageHelper.Show("Single Transaction Quantity should be greater than Zero for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    if (SingleTrnQty <= 0)
                        MessageHelper.Show("Single Transaction Quantity should be greater than Zero for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    if (SingleTrnQty <= 0)
                        MessageHelper.Show("Single Transaction Quantity should be greater than Zero for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    // Only exactly -1 passes for periodicity 4; both 0 and 10 fail.
                    if (SingleTrnQty != -1)
                        MessageHelper.Show("Single Transaction Quantity should be equal to -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 5:
                    if (SingleTrnQty != -1)
                        MessageHelper.Show("Single Transaction Quantity should be equal to -1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    if (SingleTrnQty <= 0)
                        MessageHelper.Show("Single Transaction Quantity should be greater than Zero for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    if (SingleTrnQty <= 0)
                        MessageHelper.Show("Single Transaction Quantity should be greater than Zero for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    // Periodicity 8 accepts only -1, as periodicities 4 and 5 do.
                    if (SingleTrnQty != -1)
                        MessageHelper.Show("Single Transaction Quantity should be equal to -1 for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    if (SingleTrnQty <= 0)
                        MessageHelper.Show("Single Transaction Quantity should be greater than Zero for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (SingleTrnQty <= 0)
                        MessageHelper.Show("Single Transaction Quantity should be greater than Zero for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    // Rejects zero and values below -1, so -1 and 3 pass, and 0 and -2 fail.
                    if (SingleTrnQty == 0 | SingleTrnQty < -1)
                        MessageHelper.Show("Single Transaction Quantity cannot be Equal to Zero or Less than -1 for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 12:                
                    if (SingleTrnQty <= 0)
                        MessageHelper.Show("Single Transaction Quantity should be greater than Zero for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    if (SingleTrnQty == 0 | SingleTrnQty < -1)
                        MessageHelper.Show("Single Transaction Quantity cannot be Equal to Zero or Less than -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    // Periodicity 14 accepts -1 and above, zero included; only values such as -1.5
                    // fail.
                    if (SingleTrnQty < -1)
                        MessageHelper.Show("Single Transaction Quantity should be greater or Equal to -1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    // Periodicities 15 to 19 use the same test as periodicities 11 and 13.
                    if (SingleTrnQty == 0 | SingleTrnQty < -1)
                        MessageHelper.Show("Single Transaction Quantity cannot be Equal to Zero or Less than -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (SingleTrnQty == 0 | SingleTrnQty < -1)
                        MessageHelper.Show("Single Transaction Quantity cannot be Equal to Zero or Less than -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (SingleTrnQty == 0 | SingleTrnQty < -1)
                        MessageHelper.Show("Single Transaction Quantity cannot be Equal to Zero or Less than -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (SingleTrnQty == 0 | SingleTrnQty < -1)
                        MessageHelper.Show("Single Transaction Quantity cannot be Equal to Zero or Less than -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (SingleTrnQty == 0 | SingleTrnQty < -1)
                        MessageHelper.Show("Single Transaction Quantity cannot be Equal to Zero or Less than -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }
            // True only for a matched case whose test passed.
            return isValid;
        }

        /// <summary>
        /// Accepts exactly 0 or exactly 1 for every periodicity and uses the periodicity only in
        /// the message. 0.5, -1 and 2 all fail.
        /// </summary>
        public bool ValidateRetain(int periodicity, double RetainMultiplier, System.Windows.Controls.Control txt = null)
        {
            // The value fails only when both inequalities hold, that is when it matches neither
            // allowed number; the equality is exact, so 0.9999 fails.
            if (RetainMultiplier != 0 && RetainMultiplier != 1)
            {
                // The periodicity is concatenated into the text, so periodicity 3 gives a message
                // ending in "Periodicity 3".
                MessageHelper.Show("Retain Multiplier should be either 0 or 1 for Periodicity " + periodicity + "", "Message", txt);
                // Returns at once after the message, because there is no switch or flag.
                return false;
            }
            else
                return true;
        }

        /// <summary>
        /// Periodicities 1, 5 to 11 and 14 accept exactly 0 or 1. Periodicities 2, 3, 12 and 13
        /// accept only -1. Periodicities 4 and 15 to 19 accept any value from -1 to 1 inclusive.
        /// </summary>
        public bool ValidateIncludeMTMP(int periodicity, double IncludeMTMP, System.Windows.Controls.Control txt = null)
        {
            // Stays false for a periodicity with no case label, which returns false without a
            // message.
            bool isValid = false;
            switch (periodicity)
            {
                case 1:
                    // Fails only when the value is neither 0 nor 1, so -1 is rejected for
                    // periodicity 1.
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 1", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 2:
                    // Only exactly -1 passes; 0 and 1 both fail.
                    if (IncludeMTMP != -1)
                        MessageHelper.Show("Include MTMP should be equal to -1 for Periodicity 2", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 3:
                    if (IncludeMTMP != -1)
                        MessageHelper.Show("Include MTMP should be equal to -1 for Periodicity 3", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 4:
                    // A range test rather than a set test: -1, 0 and 1 pass, and so does 0.5
                    // because it is neither above 1 nor below -1; 1.5 and -2 fail.
                    if (IncludeMTMP > 1 | IncludeMTMP < -1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 or -1 for Periodicity 4", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 5:
                    // Periodicities 5 to 11 accept exactly 0 or 1, so -1 fails.
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 5", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 6:
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 7:
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 8:
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 8", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 9:
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 9", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 10:
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 15", "Message", txt);
                    else
                        isValid = true;
                    break;

                case 11:
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 6", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 12:
                    // Periodicities 12 and 13 accept only -1, like periodicities 2 and 3.
                    if (IncludeMTMP != -1)
                        MessageHelper.Show("Include MTMP should be either -1 for Periodicity 12", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 13:
                    if (IncludeMTMP != -1)
                        MessageHelper.Show("Include MTMP should be either -1 for Periodicity 13", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 14:
                    // Periodicity 14 accepts exactly 0 or 1, matching periodicity 7.
                    if (IncludeMTMP != 0 && IncludeMTMP != 1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 for Periodicity 7", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 15:
                    // Periodicities 15 to 19 use the range test from periodicity 4, so any value
                    // from -1 to 1 passes.
                    if (IncludeMTMP > 1 | IncludeMTMP < -1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 or -1 for Periodicity 11", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 16:
                    if (IncludeMTMP > 1 | IncludeMTMP < -1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 or -1 for Periodicity 19", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 17:
                    if (IncludeMTMP > 1 | IncludeMTMP < -1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 or -1 for Periodicity 24", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 18:
                    if (IncludeMTMP > 1 | IncludeMTMP < -1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 or -1 for Periodicity 22", "Message", txt);
                    else
                        isValid = true;
                    break;
                case 19:
                    if (IncludeMTMP > 1 | IncludeMTMP < -1)
                        MessageHelper.Show("Include MTMP should be either 0 or 1 or -1 for Periodicity 25", "Message", txt);
                    else
                        isValid = true;
                    break;
            }

            // True only when a matched case accepted the value; the failing branches have already
            // shown their message.
            return isValid;
        }

    }
}
