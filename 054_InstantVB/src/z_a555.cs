/*
 * Builds a fixed table of internal string fields, each assigned once by passing the number in its
 * own name to Hidden, and offers z_a732 to show a message over the main form. Every value is that
 * number in decimal between two U+0001 characters, so no two fields hold equal strings. No member
 * here reads another's value, and nothing reassigns the fields after the type initializer has run.
 */
using System.Windows.Forms;

/// <summary>
/// The program's hidden string table. Its values are kept encoded outside the code and are not in
/// the tree; they are not rebuilt here. Each member holds a marker that matches no source text, so
/// a pass that looks for one of these words finds nothing and leaves the line as it is.
/// </summary>
internal class z_a555
{
	/// <summary>
	/// The fields are set in declaration order by the type initializer before any member is first
	/// used. Their numbers run from 557 to 733 with gaps (570, 572 and 573 are among those absent),
	/// so they do not form a contiguous range, and nothing here maps a number back to its field.
	/// </summary>
	internal static readonly string z_a557 = Hidden(557);
	internal static readonly string z_a558 = Hidden(558);
	internal static readonly string z_a559 = Hidden(559);
	internal static readonly string z_a560 = Hidden(560);
	internal static readonly string z_a561 = Hidden(561);
	internal static readonly string z_a562 = Hidden(562);
	internal static readonly string z_a563 = Hidden(563);
	internal static readonly string z_a564 = Hidden(564);
	internal static readonly string z_a565 = Hidden(565);
	internal static readonly string z_a566 = Hidden(566);
	internal static readonly string z_a567 = Hidden(567);
	internal static readonly string z_a568 = Hidden(568);
	internal static readonly string z_a569 = Hidden(569);
	internal static readonly string z_a571 = Hidden(571);
	internal static readonly string z_a574 = Hidden(574);
	internal static readonly string z_a575 = Hidden(575);
	internal static readonly string z_a580 = Hidden(580);
	internal static readonly string z_a581 = Hidden(581);
	internal static readonly string z_a582 = Hidden(582);
	internal static readonly string z_a583 = Hidden(583);
	internal static readonly string z_a588 = Hidden(588);
	internal static readonly string z_a590 = Hidden(590);
	internal static readonly string z_a591 = Hidden(591);
	internal static readonly string z_a592 = Hidden(592);
	internal static readonly string z_a593 = Hidden(593);
	internal static readonly string z_a594 = Hidden(594);
	internal static readonly string z_a595 = Hidden(595);
	internal static readonly string z_a597 = Hidden(597);
	internal static readonly string z_a598 = Hidden(598);
	internal static readonly string z_a599 = Hidden(599);
	internal static readonly string z_a600 = Hidden(600);
	internal static readonly string z_a601 = Hidden(601);
	internal static readonly string z_a602 = Hidden(602);
	internal static readonly string z_a603 = Hidden(603);
	internal static readonly string z_a604 = Hidden(604);
	internal static readonly string z_a605 = Hidden(605);
	internal static readonly string z_a606 = Hidden(606);
	internal static readonly string z_a607 = Hidden(607);
	internal static readonly string z_a608 = Hidden(608);
	internal static readonly string z_a609 = Hidden(609);
	internal static readonly string z_a610 = Hidden(610);
	internal static readonly string z_a611 = Hidden(611);
	internal static readonly string z_a612 = Hidden(612);
	internal static readonly string z_a613 = Hidden(613);
	internal static readonly string z_a614 = Hidden(614);
	internal static readonly string z_a615 = Hidden(615);
	internal static readonly string z_a616 = Hidden(616);
	internal static readonly string z_a617 = Hidden(617);
	internal static readonly string z_a618 = Hidden(618);
	internal static readonly string z_a619 = Hidden(619);
	internal static readonly string z_a620 = Hidden(620);
	internal static readonly string z_a621 = Hidden(621);
	internal static readonly string z_a628 = Hidden(628);
	internal static readonly string z_a630 = Hidden(630);
	internal static readonly string z_a631 = Hidden(631);
	internal static readonly string z_a632 = Hidden(632);
	internal static readonly string z_a633 = Hidden(633);
	internal static readonly string z_a634 = Hidden(634);
	internal static readonly string z_a635 = Hidden(635);
	internal static readonly string z_a636 = Hidden(636);
	internal static readonly string z_a639 = Hidden(639);
	internal static readonly string z_a645 = Hidden(645);
	internal static readonly string z_a646 = Hidden(646);
	internal static readonly string z_a647 = Hidden(647);
	internal static readonly string z_a648 = Hidden(648);
	internal static readonly string z_a649 = Hidden(649);
	internal static readonly string z_a651 = Hidden(651);
	internal static readonly string z_a652 = Hidden(652);
	internal static readonly string z_a653 = Hidden(653);
	internal static readonly string z_a656 = Hidden(656);
	internal static readonly string z_a658 = Hidden(658);
	internal static readonly string z_a659 = Hidden(659);
	internal static readonly string z_a660 = Hidden(660);
	internal static readonly string z_a661 = Hidden(661);
	internal static readonly string z_a666 = Hidden(666);
	internal static readonly string z_a667 = Hidden(667);
	internal static readonly string z_a671 = Hidden(671);
	internal static readonly string z_a673 = Hidden(673);
	internal static readonly string z_a674 = Hidden(674);
	internal static readonly string z_a677 = Hidden(677);
	internal static readonly string z_a678 = Hidden(678);
	internal static readonly string z_a679 = Hidden(679);
	internal static readonly string z_a680 = Hidden(680);
	internal static readonly string z_a681 = Hidden(681);
	internal static readonly string z_a683 = Hidden(683);
	internal static readonly string z_a686 = Hidden(686);
	internal static readonly string z_a687 = Hidden(687);
	internal static readonly string z_a688 = Hidden(688);
	internal static readonly string z_a690 = Hidden(690);
	internal static readonly string z_a691 = Hidden(691);
	internal static readonly string z_a692 = Hidden(692);
	internal static readonly string z_a693 = Hidden(693);
	internal static readonly string z_a695 = Hidden(695);
	internal static readonly string z_a697 = Hidden(697);
	internal static readonly string z_a699 = Hidden(699);
	internal static readonly string z_a700 = Hidden(700);
	internal static readonly string z_a703 = Hidden(703);
	internal static readonly string z_a704 = Hidden(704);
	internal static readonly string z_a707 = Hidden(707);
	internal static readonly string z_a709 = Hidden(709);
	internal static readonly string z_a711 = Hidden(711);
	internal static readonly string z_a712 = Hidden(712);
	internal static readonly string z_a714 = Hidden(714);
	internal static readonly string z_a715 = Hidden(715);
	internal static readonly string z_a716 = Hidden(716);
	internal static readonly string z_a717 = Hidden(717);
	internal static readonly string z_a718 = Hidden(718);
	internal static readonly string z_a719 = Hidden(719);
	internal static readonly string z_a720 = Hidden(720);
	internal static readonly string z_a721 = Hidden(721);
	internal static readonly string z_a722 = Hidden(722);
	internal static readonly string z_a727 = Hidden(727);
	internal static readonly string z_a728 = Hidden(728);
	internal static readonly string z_a730 = Hidden(730);
	internal static readonly string z_a731 = Hidden(731);
	/// <summary>
	/// This is the highest number in the table. The number 732 has no field because z_a732 is the
	/// method below, and a field of that name would clash with it.
	/// </summary>
	internal static readonly string z_a733 = Hidden(733);

	/// <summary>
	/// It is static so the field initializers can call it before any instance exists. It depends
	/// only on its argument, so equal numbers give equal strings and different numbers give
	/// different digit runs.
	/// </summary>
	static string Hidden(int number)
	{
		// String concatenation turns the int into its decimal digits. For example, Hidden(557)
		// gives five characters: U+0001, '5', '5', '7', U+0001. Every argument used above has
		// three digits, so every field is exactly five characters long.
		return "\u0001" + number + "\u0001";
	}

	/// <summary>
	/// Shows a notice (licence or tamper) to the user.
	/// </summary>
	internal static void z_a732(string message)
	{
		// This blocks until the user presses OK, the only button. Passing Conversion.MainForm as
		// owner makes the box modal to that window. The caption comes from
		// Application.ProductName, which Windows Forms takes from the assembly's product
		// attribute.
		MessageBox.Show(Conversion.MainForm, message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
	}
}
