/*
 * Draws a vertical list of chapter steps in a WPF canvas, each row showing a circle, a label and
 * divider bars. All elements are found by name with a numeric position suffix, and rows sit 76
 * units apart. The constructor draws every row as to-do. SetChapters fills the labels, and
 * SelectChapter then finds a label by its text. It redraws earlier rows as done, that row as in
 * progress and later rows as to-do.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;

namespace Sage.UK.ZALVADOR.Migration.XAMLUI
{
	/// <summary>
	/// Interaction logic for ChapterProgress.xaml
	/// </summary>
	public partial class ChapterProgress
	{
		/// <summary>
		/// Loops and range checks assume named elements numbered 1 through this count.
		/// </summary>
		private const int NumberOfChapters = 5;

		public ChapterProgress()
		{
			InitializeComponent();

			for (var index = 1; index <= NumberOfChapters; index++)
			{
				Select(index, SelectType.after);
			}
		}

		/// <summary>
		/// The number is read after the first five characters of each TextBlock name, so "Label3"
		/// takes chapters[2]. Blocks with short, non-numeric or out-of-range suffixes are skipped.
		/// The list needs an entry for every valid number present, or indexing throws.
		/// </summary>
		public void SetChapters(List<string> chapters)
		{
			foreach (var child in ListOfLabels.Children.OfType<TextBlock>())
			{
				var name = child.Name;
				int number;
				if (name.Length <= 5 || !(int.TryParse(name.Substring(5), out number)) || !(ValidPosition(number)))
				{
					continue;
				}

				child.Text = chapters[number - 1];
			}
		}

		/// <summary>
		/// Example: if the matching label is Label3, rows 1 and 2 are drawn done, and the state
		/// flips to after at row 3. Rows 4 and 5 are drawn to-do, and row 3 is drawn in progress
		/// last.
		/// </summary>
		public void SelectChapter(string chapterName)
		{
			var select = SelectType.before;

			var selectedChapter = GetIndex(chapterName);

			for (var i = 1; i <= NumberOfChapters; i++)
			{
				if (i != selectedChapter)
				{
					Select(i, select);
				}

				if (i == selectedChapter)
				{
					select = SelectType.after;
				}
			}

			Select(selectedChapter, SelectType.selected);
		}

		/// <summary>
		/// Returns the suffix number of the first TextBlock whose text matches, or 0 if none does;
		/// unlike SetChapters, it does not check the range.
		/// </summary>
		private int GetIndex(string chapterName)
		{
			foreach (var child in ListOfLabels.Children.OfType<TextBlock>())
			{
				if (child.Text != chapterName)
				{
					continue;
				}

				var name = child.Name;

				int number;
				if (name.Length > 5 && int.TryParse(name.Substring(5), out number))
				{
					return number;
				}
			}

			return 0;
		}

		private Rectangle GetRectangle(int position)
		{
			return (Rectangle) FindName($"Divider{position}");
		}

		private Ellipse GetCircle(int position)
		{
			return (Ellipse) (FindName($"Circle{position}"));
		}

		private TextBlock GetTextBlock(int position)
		{
			return (TextBlock) (FindName($"Label{position}"));
		}

		private Line GetLine(int position)
		{
			return (Line) (FindName($"ArrowLine{position}"));
		}

		private Line GetTick(int position, int part)
		{
			return (Line) (FindName($"Tick{position}_{part}"));
		}

		/// <summary>
		/// Small 20x20 circle at left 10; for position 3, its top is 10 + 76*2 = 162. Passing after
		/// to SetTick hides the tick.
		/// </summary>
		private void ChapterToDo(int position, Ellipse circle, Rectangle upperBar, Rectangle lowerBar, TextBlock text)
		{
			if (circle != null)
			{
				circle.Height = 20;
				circle.Width = 20;
				Canvas.SetLeft(circle, 10);
				Canvas.SetTop(circle, 10 + 76 * (position - 1));
				circle.Stroke = Brushes.Gainsboro;
				circle.Fill = Brushes.Gainsboro;
				SetTick(position, SelectType.after);
			}

			if (upperBar != null)
			{
				upperBar.Height = 48;
			}

			if (lowerBar != null)
			{
				lowerBar.Height = 48;
				Canvas.SetTop(lowerBar, 34 + 76 * (position -1));
			}
			if (text != null)
			{
				text.FontSize = 12;
				text.FontWeight = FontWeights.Normal;
				SetTextBlockMargin(position, text, 0);
			}
		}

		/// <summary>
		/// The 28x28 circle moves 4 left and 4 up, so its centre matches the 20x20 to-do circle:
		/// 6+14 = 10+10. The lower bar is pushed down 4 to clear the larger circle.
		/// </summary>
		private void ChapterInProgress(int position, Ellipse circle, Rectangle upperBar, Rectangle lowerBar, TextBlock text)
		{
			if (circle != null)
			{
				circle.Height = 28;
				circle.Width = 28;

				//37, 91, 199
				circle.Stroke = new SolidColorBrush(Color.FromArgb(0xff, 0x25, 0x5b, 0xc7));
				circle.Fill = new SolidColorBrush(Color.FromArgb(0xff, 0x25, 0x5b, 0xc7));
				Canvas.SetLeft(circle, 6);
				Canvas.SetTop(circle, 10 + 76 * (position - 1) - 4);
				SetTick(position, SelectType.selected);
				SetArrow(position);
			}

			if (upperBar != null)
			{
				upperBar.Height = 40;
			}

			if (lowerBar != null)
			{
				lowerBar.Height = 44;
				Canvas.SetTop(lowerBar, 34 + 76 * (position - 1) + 4);
			}

			if (text != null)
			{
				text.FontSize = 14;
				text.FontWeight = FontWeights.Bold;
				SetTextBlockMargin(position, text, 1);
			}
		}

		/// <summary>
		/// Same geometry as in progress but without the arrow; SetTick with before makes the tick
		/// visible.
		/// </summary>
		private void ChapterDone(int position, Ellipse circle, Rectangle upperBar, Rectangle lowerBar, TextBlock text)
		{
			if (circle != null)
			{
				circle.Height = 28;
				circle.Width = 28;
				Canvas.SetLeft(circle, 6);
				Canvas.SetTop(circle, 10 + 76 * (position - 1) - 4);
				circle.Stroke = new SolidColorBrush(Color.FromArgb(0xff, 0x00, 0x8A, 0x00));
				circle.Fill = new SolidColorBrush(Color.FromArgb(0xff, 0x00, 0x8A, 0x00));
				SetTick(position, SelectType.before);
			}

			if (upperBar != null)
			{
				upperBar.Height = 40;
			}

			if (lowerBar != null)
			{
				lowerBar.Height = 40;
				Canvas.SetTop(lowerBar, 34 + 76 * (position - 1) + 4);
			}

			if (text != null)
			{
				text.FontSize = 12;
				text.FontWeight = FontWeights.Normal;
				SetTextBlockMargin(position, text, 0);
			}
		}

		/// <summary>
		/// The offset trims 1 from the top and bottom margins of bold text. For example, position 3
		/// in progress gets 29/29. The first row's top starts at 12 instead of 30, and the last row
		/// has no bottom margin.
		/// </summary>
		private void SetTextBlockMargin(int position, TextBlock text, int offset)
		{
			var margin = text.Margin;
			margin.Top = 30 - offset;
			margin.Bottom = 30 - offset;

			if (position == 1)
			{
				margin.Top = 12 - offset;
			}

			if (position == NumberOfChapters)
			{
				margin.Bottom = 0;
			}

			text.Margin = margin;
		}

		/// <summary>
		/// Maps to row states in Select: before is done, selected is in progress, after is to-do.
		/// </summary>
		private enum SelectType
		{
			before,
			selected,
			after
		}

		private void Select(int position, SelectType select)
		{
			var circle = GetCircle(position);

			// The bar above a row is the previous row's divider, so position 1 asks for Divider0.
			// Each state method skips elements that are not found.
			var firstBar = GetRectangle(position - 1);

			var secondBar = GetRectangle(position);

			var text = GetTextBlock(position);

			switch (select)
			{
				case SelectType.before:
					ChapterDone(position, circle, firstBar, secondBar, text);
					break;
				case SelectType.selected:
					ChapterInProgress(position, circle, firstBar, secondBar, text);
					break;
				case SelectType.after:
					ChapterToDo(position, circle, firstBar, secondBar, text);
					break;
			}
		}

		private void SetArrow(int position)
		{
			var arrow1 = GetLine(1);
			var arrow2 = GetLine(2);
			var arrow3 = GetLine(3);
			var arrow4 = GetLine(4);

			if (arrow1 != null && arrow2 != null && arrow3 != null && arrow4 != null)
			{
				arrow1.Visibility = position > 0 ? Visibility.Visible : Visibility.Hidden;
				arrow2.Visibility = position > 0 ? Visibility.Visible : Visibility.Hidden;
				arrow3.Visibility = position > 0 ? Visibility.Visible : Visibility.Hidden;
				arrow4.Visibility = position > 0 ? Visibility.Visible : Visibility.Hidden;
				arrow1.Y1 = 20 + 76 * (position - 1) - 6.0;
				arrow1.Y2 = 20 + 76 * (position - 1 );
				arrow2.Y1 = 20 + 76 * (position - 1);
				arrow2.Y2 = 20 + 76 * (position - 1);
				arrow3.Y1 = 20 + 76 * (position - 1);
				arrow3.Y2 = 20 + 76 * (position - 1);
				arrow4.Y1 = 20 + 76 * (position - 1) + 6.0;
				arrow4.Y2 = 20 + 76 * (position - 1);
			}
		}

		private void SetTick(int position, SelectType select)
		{
			var tick1 = GetTick(position, 1);
			var tick2 = GetTick(position, 2);
			var tick3 = GetTick(position, 3);
			var tick4 = GetTick(position, 4);

			// Visibility is changed only when all four tick parts exist.
			if (tick1 != null && tick2 != null && tick3 != null && tick4 != null)
			{
				tick1.Visibility = select == SelectType.before ? Visibility.Visible : Visibility.Hidden;
				tick2.Visibility = select == SelectType.before ? Visibility.Visible : Visibility.Hidden;
				tick3.Visibility = select == SelectType.before ? Visibility.Visible : Visibility.Hidden;
				tick4.Visibility = select == SelectType.before ? Visibility.Visible : Visibility.Hidden;
			}
		}

		private bool ValidPosition(int position)
		{
			return position > 0 && position <= NumberOfChapters;
		}
	}
}
