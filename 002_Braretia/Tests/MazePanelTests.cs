/*
 * Checks MazePanel's movement rules through its public moves, with each test inside Ui.Run. Its
 * four events are counted in fields, and the private grid is read by reflection. xUnit makes a new
 * instance for each test, so the counters start at zero every time.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Xunit;
using Direction = Braretia.MazePanel.Direction;

namespace Braretia.Tests
{
    /// <summary>
    /// MazePanel's rules, on the tests' UI thread: Mono ties the Windows Forms context to the
    /// thread that first makes a control.
    /// </summary>
    public class MazePanelTests
    {
        private int moved, turned, hit, goals;

        private MazePanel NewMaze()
        {
            var maze = new MazePanel();
            maze.BotMoved += () => moved++;
            maze.BotTurned += () => turned++;
            maze.HitWall += () => hit++;
            maze.GoalReached += () => goals++;
            return maze;
        }

        /// <summary>
        /// Reads the public bool field named by side from the cell at (x, y) of the private
        /// two-dimensional field grid.
        /// </summary>
        private static bool Marked(MazePanel maze, int x, int y, string side)
        {
            var grid = (Array)typeof(MazePanel).GetField("grid", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(maze);
            var cell = grid.GetValue(x, y);
            return (bool)cell.GetType().GetField(side).GetValue(cell);
        }

        /// <summary>
        /// Turns a direction list into Move calls; any value other than RIGHT, DOWN or LEFT becomes
        /// MoveUp.
        /// </summary>
        private static void Walk(MazePanel maze, IEnumerable<Direction> way)
        {
            foreach (var d in way)
            {
                if (d == Direction.RIGHT) maze.MoveRight();
                else if (d == Direction.DOWN) maze.MoveDown();
                else if (d == Direction.LEFT) maze.MoveLeft();
                else maze.MoveUp();
            }
        }

        [Fact]
        public void WallHitMarksTheSideFacingTheBot()
        {
            Ui.Run(() =>
            {
                var maze = NewMaze();
                // The asserts expect the bot to start at (1, 1) with walls above and to its left.
                // Each hit marks the side of the wall cell that faces the bot, and moves nothing.
                maze.MoveUp();
                maze.MoveLeft();
                Assert.Equal(2, hit);
                Assert.Equal(0, moved);
                Assert.True(Marked(maze, 1, 0, "bottomHit"));
                Assert.True(Marked(maze, 0, 1, "rightHit"));
                Assert.False(Marked(maze, 0, 1, "leftHit"));
            });
        }

        [Fact]
        public void NoMoveAfterTheGoalUntilResetReplaysTheSameMaze()
        {
            Ui.Run(() =>
            {
                var maze = NewMaze();
                maze.UseSmallMaze();
                var way = Maze.WayToGoal(false);
                Walk(maze, way);
                Assert.Equal(1, goals);
                var steps = moved + turned + hit;
                // Of these three calls after the goal, only one may add to the counts. Reset must
                // then bring back the same small maze, since the same way reaches the goal again.
                maze.MoveUp();
                maze.MoveLeft();
                maze.TurnLeft();
                Assert.Equal(steps + 1, moved + turned + hit);

                maze.Reset();
                Walk(maze, way);
                Assert.Equal(2, goals);
            });
        }

        [Fact]
        public void TurnsFromCountsTheFewestQuarterTurns()
        {
            Ui.Run(() =>
            {
                Assert.Equal(0, Direction.UP.TurnsFrom(Direction.UP));
                Assert.Equal(1, Direction.RIGHT.TurnsFrom(Direction.DOWN));
                Assert.Equal(1, Direction.RIGHT.TurnsFrom(Direction.UP));
                Assert.Equal(2, Direction.LEFT.TurnsFrom(Direction.RIGHT));

                // A move into a wall turns nothing; a move turns from the heading to the new direction.
                var maze = NewMaze();
                maze.UseSmallMaze();
                maze.MoveLeft();
                Assert.Equal(0, turned);
                var way = Maze.WayToGoal(false);
                Walk(maze, way);
                // headings[i] is the heading before step i, starting at RIGHT because the wall hit
                // above turned nothing. A way of RIGHT, DOWN, DOWN expects 0 + 1 + 0 = 1 turn.
                var headings = new[] { Direction.RIGHT }.Concat(way).ToList();
                Assert.Equal(way.Select((d, i) => headings[i].TurnsFrom(d)).Sum(), turned);
            });
        }
    }
}
