/*
 * A WinForms control that loads a square maze from a text resource, draws it as tiled bitmaps and
 * moves a bot through it on move and turn calls. Each move updates the bot's position and heading
 * and the visited or wall-hit marks in the grid. It raises events for turns, moves, wall hits and
 * reaching the goal, then invalidates only the affected cells so OnPaint redraws them. Switching
 * between the 50-cell and 26-cell mazes changes the grid, bitmaps, dot inset and how the bot is
 * drawn. Reset clears the marks and returns the bot to cell (1,1) facing right.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Windows.Forms;
using Braretia.Properties;

namespace Braretia {
	public class MazePanel : Control {
		/// <summary>
		/// Values run clockwise, so adding 1 modulo 4 turns right, and (int)Direction * 90 is the
		/// arrow's rotation in degrees.
		/// </summary>
		public enum Direction {
			RIGHT,
			DOWN,
			LEFT,
			UP
		}

		private enum CellState {
			FLOOR,
			WALL,
			GOAL
		}

		public delegate void GenericEventHandler();

		/// <summary>
		/// Each event starts with an empty handler so it can be raised without a null check even
		/// when nothing subscribes.
		/// </summary>
		public event GenericEventHandler GoalReached = delegate { };

		public event GenericEventHandler HitWall = delegate { };

		public event GenericEventHandler BotMoved = delegate { };

		public event GenericEventHandler BotTurned = delegate { };
	
		private const int LARGE_MAZE_SIZE = 50;
		private const int SMALL_MAZE_SIZE = 26;

		/// <summary>
		/// Cells per side; InitializeGrid, OnPaint and MoveRelative all branch on whether it equals
		/// LARGE_MAZE_SIZE.
		/// </summary>
		private int CELLS = LARGE_MAZE_SIZE;

		private Point botPos;
		private Direction botDir;
		private bool goalReached;
		private Cell[,] grid;
		/// <summary>
		/// Pixel size of one square cell, recomputed on every paint; MoveRelative and the turn
		/// methods build their invalidation rectangles from the last painted value.
		/// </summary>
		private int CELL_SIZE;

		private Brush brickBrush;
		private Brush hitBrush;
		private Bitmap floorSmall;
		private Bitmap floorLarge;
		private Bitmap wallSmall;
		private Bitmap wallLarge;
		private Bitmap goalSmall;
		private Bitmap goalLarge;

		private GraphicsPath arrowPath = new GraphicsPath();

		/// <summary>
		/// Inset in pixels of the visited dot and wall bumps inside a cell; InitializeGrid sets it
		/// to 4 for the large maze and 9 for the small one.
		/// </summary>
		private int DOT_SIZE_DECREMENT = 4;

		public MazePanel() {
			DoubleBuffered = true;

			InitializeComponent();
			InitializeGrid();

			brickBrush = new SolidBrush(Color.FromArgb(100, 100, 188));
			hitBrush = new SolidBrush(Color.FromArgb(250, 240, 0));

			// Initialize arrow path
			arrowPath.StartFigure();
			// The two lines join into one closed polygon through (-15,-15), (15,0), (-15,15) and
			// (-10,0), a notched arrow pointing along +x, which matches Direction.RIGHT at zero
			// rotation.
			arrowPath.AddLine(-15, -15, 15, 0);
			arrowPath.AddLine(-15, 15, -10, 0);
			arrowPath.CloseFigure();

			floorSmall = new Bitmap(Resources.floor_small);
			floorLarge = new Bitmap(Resources.floor_large);
			wallSmall = new Bitmap(Resources.wall_small);
			wallLarge = new Bitmap(Resources.wall_large);
			goalSmall = new Bitmap(Resources.goal_small);
			goalLarge = new Bitmap(Resources.goal_large);
		}

		protected override void
		OnPaintBackground(PaintEventArgs pevent) {
			// Leave empty for double buffered drawing
		}

		/// <summary>
		/// Redraws every cell, then the bot on top; for a 520 by 600 control with the 26-cell maze,
		/// CELL_SIZE is 520 / 26 = 20 pixels.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pe) {
			// Recalculate cell size, in case the control has changed size since OnLoad
			CELL_SIZE = Math.Min(Width, Height) / CELLS;

			Graphics g = pe.Graphics;
			Bitmap wallBitmap, floorBitmap, goalBitmap;

			// The large maze is shifted 4 pixels right and down, and MoveRelative offsets its
			// dirty rectangle by the same amount to match.
			if (CELLS == LARGE_MAZE_SIZE) {
				g.TranslateTransform(4, 4);
				wallBitmap = wallSmall;
				floorBitmap = floorSmall;
				goalBitmap = goalSmall;
			}
			else {
				wallBitmap = wallLarge;
				floorBitmap = floorLarge;
				goalBitmap = goalLarge;
			}

			for (int x = 0; x < CELLS; x++) {
				for (int y = 0; y < CELLS; y++) {
					Bitmap cellBitmap = null;

					switch (grid[x, y].state) {
						case CellState.FLOOR:
							cellBitmap = floorBitmap;
							break;
						case CellState.WALL:
							cellBitmap = wallBitmap;
							break;
						case CellState.GOAL:
							cellBitmap = goalBitmap;
							break;
					}

					g.DrawImage(cellBitmap, x * CELL_SIZE, y * CELL_SIZE);

					g.SmoothingMode = SmoothingMode.AntiAlias;

					// Draw dots for visited cells
					if (grid[x, y].visited) {
						// With CELL_SIZE 20 and an inset of 9, a dot at x = 2 starts at 49 and has
						// diameter 20 - 1 - 18 = 1.
						g.FillEllipse(Brushes.Green, x * CELL_SIZE + DOT_SIZE_DECREMENT, y * CELL_SIZE + DOT_SIZE_DECREMENT, CELL_SIZE - 1 - DOT_SIZE_DECREMENT * 2, CELL_SIZE - 1 - DOT_SIZE_DECREMENT * 2);
					}

					// Draw bumps indicating an attempted move into a wall
					if (grid[x, y].rightHit) {
						DrawHitWall(g, x, y, 1, 0, 90);
					}

					if (grid[x, y].bottomHit) {
						DrawHitWall(g, x, y, 0, 1, 180);
					}

					if (grid[x, y].leftHit) {
						DrawHitWall(g, x, y, -1, 0, 270);
					}

					if (grid[x, y].topHit) {
						DrawHitWall(g, x, y, 0, -1, 0);
					}

					g.SmoothingMode = SmoothingMode.None;
				}
			}

			if (CELLS == LARGE_MAZE_SIZE) {
				DrawBotAsCircle(g);
			}
			else {
				DrawBotAsArrow(g);
			}
		}

		/// <summary>
		/// The dot-sized ellipse is moved half a cell toward the struck side, and the 180-degree
		/// pie starting at angle keeps only its half inside the cell, a bump against that edge; for
		/// the right edge, offset (1,0) and a start of 90 sweep clockwise through 180 to 270, the
		/// left half.
		/// </summary>
		private void DrawHitWall(Graphics g, int x, int y, int xOffset, int yOffset, int angle) {
			g.FillPie(
				hitBrush,
				x * CELL_SIZE + DOT_SIZE_DECREMENT + xOffset * CELL_SIZE / 2,
				y * CELL_SIZE + DOT_SIZE_DECREMENT + yOffset * CELL_SIZE / 2,
				CELL_SIZE - 1 - DOT_SIZE_DECREMENT * 2,
				CELL_SIZE - 1 - DOT_SIZE_DECREMENT * 2,
				angle,
				180
			);
		}

		private void DrawBotAsCircle(Graphics g) {
			g.SmoothingMode = SmoothingMode.AntiAlias;

			// The circle fills the whole cell except one pixel on the right and bottom.
			g.FillEllipse(Brushes.Lime, botPos.X * CELL_SIZE, botPos.Y * CELL_SIZE, CELL_SIZE - 1, CELL_SIZE - 1);
		}

		private void DrawBotAsArrow(Graphics g) {
			g.SmoothingMode = SmoothingMode.AntiAlias;

			// Position the center of the arrow in the center of the cell
			g.TranslateTransform((botPos.X + 0.5f) * CELL_SIZE - 0.5f, (botPos.Y + 0.5f) * CELL_SIZE - 0.5f);

			// Rotate the arrow according to heading
			g.RotateTransform((int) botDir * 90);

			// These seem to work for the currently hard-coded cell sizes:
			if (CELLS == LARGE_MAZE_SIZE) {
				g.ScaleTransform(0.52f, 0.52f);
			}

			g.FillPath(Brushes.Lime, arrowPath);
		}

		public void MoveUp() {
			MoveRelative(0, -1, Direction.UP);
		}

		public void MoveDown() {
			MoveRelative(0, 1, Direction.DOWN);
		}

		public void MoveRight() {
			MoveRelative(1, 0, Direction.RIGHT);
		}

		public void MoveLeft() {
			MoveRelative(-1, 0, Direction.LEFT);
		}

		/// <summary>
		/// Moves by one cell only when the target is not a wall. On success BotTurned fires once
		/// per 90-degree turn that TurnsFrom gives: RIGHT to UP is 3 - 0 = 3, mapped to 1, and
		/// RIGHT to LEFT is 2. BotMoved follows after the cell is marked visited, and GoalReached
		/// comes last.
		/// </summary>
		private void MoveRelative(int x, int y, Direction newDir) {
			if (goalReached) {
				// Don't move the bot after having won
				return;
			}

			Point prev = botPos;
			Point next = new Point(botPos.X + x, botPos.Y + y);

			if (IsFloor(next.X, next.Y)) {
				// Changing directions is done by turning 90 degrees the
				// number of times required to get from the old to new direction
				for (int turns = DirectionExtensions.TurnsFrom(botDir, newDir); turns > 0; turns--) {
					BotTurned();
				}

				// Position and direction are updated only if bot was able to move
				botDir = newDir;
				botPos = next;

				grid[next.X, next.Y].visited = true;

				BotMoved();

				// Check goal reached
				if (grid[next.X, next.Y].state == CellState.GOAL) {
					goalReached = true;
					GoalReached();
				}
			}
			else {
				// Indicate a hit on the side of the wall cell facing the bot
				switch (newDir) {
					case Direction.RIGHT:
						grid[next.X, next.Y].leftHit = true;
						break;
					case Direction.DOWN:
						grid[next.X, next.Y].topHit = true;
						break;
					case Direction.LEFT:
						grid[next.X, next.Y].rightHit = true;
						break;
					case Direction.UP:
						grid[next.X, next.Y].bottomHit = true;
						break;
				}

				HitWall();
			}

			// Refresh prev and new cells
			var prevCell = new Rectangle(prev.X * CELL_SIZE, prev.Y * CELL_SIZE, CELL_SIZE, CELL_SIZE);
			var nextCell = new Rectangle(next.X * CELL_SIZE, next.Y * CELL_SIZE, CELL_SIZE, CELL_SIZE);
			// The union of the old and target cells covers both repaints; after a wall hit the
			// target is the wall cell, so its new bump gets drawn. Moving right from (1,1) with
			// CELL_SIZE 10 gives (10,10,20,10).
			var dirty = Rectangle.Union(prevCell, nextCell);

			if (CELLS == LARGE_MAZE_SIZE) {
				dirty.Offset(4, 4);
			}

			Invalidate(dirty);
		}

		/// <summary>
		/// Delegates to the matching absolute move, so forward moves go through the same wall, goal
		/// and event handling.
		/// </summary>
		public void MoveForward() {
			switch (botDir) {
				case Direction.RIGHT:
					MoveRight();
					break;
				case Direction.DOWN:
					MoveDown();
					break;
				case Direction.LEFT:
					MoveLeft();
					break;
				case Direction.UP:
					MoveUp();
					break;
			}
		}

		public void TurnRight() {
			// UP (3) + 1 = 4, and 4 % 4 = 0 gives RIGHT; turns are allowed even after the goal is
			// reached, unlike moves.
			botDir = (Direction) (((int) botDir + 1) % 4);
			BotTurned();

			Invalidate(new Rectangle(botPos.X * CELL_SIZE, botPos.Y * CELL_SIZE, CELL_SIZE, CELL_SIZE));
		}

		public void TurnLeft() {
			// Adding 3 instead of subtracting 1 keeps the value non-negative: RIGHT (0) + 3 = UP
			// (3).
			botDir = (Direction) (((int) botDir + 3) % 4);
			BotTurned();

			Invalidate(new Rectangle(botPos.X * CELL_SIZE, botPos.Y * CELL_SIZE, CELL_SIZE, CELL_SIZE));
		}

		private bool IsFloor(int x, int y) {
			// Goal cells count as floor here, so the bot can step onto them.
			return grid[x, y].state != CellState.WALL;
		}

		/// <summary>
		/// Maze content of one cell plus the marks the bot leaves; grid holds one per cell, indexed
		/// [x, y].
		/// </summary>
		struct Cell {
			public CellState state;

			// True when the bot has been on this cell
			public bool visited;

			// True when the move halted by a wall
			public bool rightHit;
			public bool bottomHit;
			public bool leftHit;
			public bool topHit;

			/// <summary>
			/// Clears only the marks, so state and the maze layout are kept.
			/// </summary>
			public void Reset() {
				visited = false;
				rightHit = false;
				bottomHit = false;
				leftHit = false;
				topHit = false;
			}
		}

		/// <summary>
		/// Clears the marks in every cell, puts the bot back at the start and repaints the whole
		/// control.
		/// </summary>
		public void Reset() {
			for (int y = 0; y <= grid.GetUpperBound(1); y++) {
				for (int x = 0; x <= grid.GetUpperBound(0); x++) {
					grid[x, y].Reset();
				}
			}

			ResetBot();
			Invalidate();
		}

		private void ResetBot() {
			// Clearing goalReached below lets MoveRelative accept moves again.
			botPos = new Point(1, 1);
			botDir = Direction.RIGHT;
			grid[botPos.X, botPos.Y].visited = true;

			goalReached = false;
		}

		/// <summary>
		/// Rebuilds the grid from the 26-cell resource, dropping all marks; no repaint is requested
		/// here.
		/// </summary>
		public void UseSmallMaze() {
			CELLS = SMALL_MAZE_SIZE;

			InitializeGrid();
		}
			 
		public void UseLargeMaze() {
			CELLS = LARGE_MAZE_SIZE;

			InitializeGrid();
		}

		/// <summary>
		/// Reads the resource one character per cell, left to right and top to bottom: '#' is wall,
		/// 'G' is goal, and a space or any other character is floor.
		/// </summary>
		private void InitializeGrid() {
			grid = new Cell[CELLS, CELLS];

			string mazeCharGrid;

			if (CELLS == LARGE_MAZE_SIZE) {
				mazeCharGrid = Resources.maze50;
				DOT_SIZE_DECREMENT = 4;
			}
			else {
				mazeCharGrid = Resources.maze26;
				DOT_SIZE_DECREMENT = 9;
			}

			// Let's just cheat and use the maze grid as a string matrix :D
			var reader = new StringReader(mazeCharGrid);

			CellState parseCellFrom(int i) {
				switch (i) {
					case ' ':
						return CellState.FLOOR;
					case '#':
						return CellState.WALL;
					case 'G':
						return CellState.GOAL;
					default:
						return CellState.FLOOR;
				}
			}

			for (int y = 0; y < CELLS; y++) {
				for (int x = 0; x < CELLS; x++) {
					int i;

					// Skip new lines
					do {
						// CR and LF are skipped so line endings take no cells; past the end of the
						// string Read returns -1, which parses as floor.
						i = reader.Read();
					} while (i == '\n' || i == '\r');

					grid[x, y].state = parseCellFrom(i);
				}
			}
			reader.Close();

			// Runs on the new grid so the start cell is marked visited there.
			ResetBot();
		}
		
		/// <summary>
		/// Returning true for every key lets arrow keys reach KeyDown instead of being used to move
		/// focus.
		/// </summary>
		protected override bool IsInputKey(Keys keyData) {
			// Receive arrow keys as KeyDown events
			return true;
		}

		protected override void Dispose(bool disposing) {
			if (disposing && (components != null)) {
				components.Dispose();
			}
			if (disposing) {
				// Disposes the brushes, cell bitmaps and arrow path made in the constructor.
				foreach (IDisposable drawing in new IDisposable[] { brickBrush, hitBrush, floorSmall, floorLarge, wallSmall, wallLarge, goalSmall, goalLarge, arrowPath })
					drawing.Dispose();
			}
			
			base.Dispose(disposing);
		}

		private void
		InitializeComponent() {
			components = new Container();
		}

		#region Component Designer generated code

		private IContainer components;

		#endregion
	}
}
