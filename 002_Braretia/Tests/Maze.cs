/*
 * Test helpers over the shipped maze text. A breadth-first search finds the shortest way to 'G'.
 * Program turns that way into lines for frmClient's runTimer_Tick, and Key with Press turn it into
 * arrow keys on a MazePanel.
 */
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Braretia.Properties;
using Direction = Braretia.MazePanel.Direction;

namespace Braretia.Tests
{
    /// <summary>Ways through the shipped mazes, and keys pressed on a maze.</summary>
    static class Maze
    {
        /// <summary>
        /// The step for each index d, which WayToGoal casts straight to Direction: 0 is x+1, 1 is
        /// y+1, 2 is x-1 and 3 is y-1.
        /// </summary>
        private static readonly int[] dx = { 1, 0, -1, 0 }, dy = { 0, 1, 0, -1 };

        /// <summary>The shortest way from (1, 1) to the goal, by breadth-first search.</summary>
        public static List<Direction> WayToGoal(bool large)
        {
            var rows = (large ? Resources.maze50 : Resources.maze26).Replace("\r", "").Split('\n');
            // Maps each reached cell to the cell it came from and the step taken; the start maps
            // to itself, which marks it visited.
            var from = new Dictionary<(int, int), (int, int, Direction)> { [(1, 1)] = (1, 1, Direction.RIGHT) };
            var queue = new Queue<(int X, int Y)>(new[] { (1, 1) });
            // Cells are not range-checked, so the text must enclose every open cell in '#'; an
            // unreachable 'G' empties the queue and Peek throws.
            while (rows[queue.Peek().Y][queue.Peek().X] != 'G')
            {
                var (x, y) = queue.Dequeue();
                for (int d = 0; d < 4; d++)
                {
                    var next = (x + dx[d], y + dy[d]);
                    if (rows[y + dy[d]][x + dx[d]] != '#' && !from.ContainsKey(next))
                    {
                        from[next] = (x, y, (Direction)d);
                        queue.Enqueue(next);
                    }
                }
            }
            var way = new List<Direction>();
            // Walks back from the goal and inserts at the front, so the list runs from start to
            // goal: a goal two cells right of (1, 1) gives RIGHT, RIGHT.
            for (var at = queue.Peek(); at != (1, 1); at = (from[at].Item1, from[at].Item2))
            {
                way.Insert(0, from[at].Item3);
            }
            return way;
        }

        /// <summary>The program of forward, left and right lines that follows the way.</summary>
        public static string Program(IEnumerable<Direction> way)
        {
            var heading = Direction.RIGHT;
            var lines = new List<string>();
            foreach (var d in way)
            {
                // Clockwise quarter turns from heading to d. From RIGHT (0) to UP (3) this gives
                // (3 - 0 + 4) % 4 = 3, written as one left turn. The mixed case and spaces check
                // that runTimer_Tick trims and lowercases.
                var turns = ((int)d - (int)heading + 4) % 4;
                lines.AddRange(turns == 3 ? new[] { " Left" } : Enumerable.Repeat("RIGHT ", turns));
                lines.Add("forward");
                heading = d;
            }
            return string.Join("\n", lines);
        }

        public static readonly Dictionary<Direction, Keys> Key = new Dictionary<Direction, Keys>
        {
            [Direction.RIGHT] = Keys.Right, [Direction.DOWN] = Keys.Down, [Direction.LEFT] = Keys.Left, [Direction.UP] = Keys.Up
        };

        /// <summary>Presses a key on the maze, as the keyboard does when it has the focus.</summary>
        public static void Press(MazePanel maze, Keys key)
        {
            typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(maze, new object[] { new KeyEventArgs(key) });
        }
    }
}
