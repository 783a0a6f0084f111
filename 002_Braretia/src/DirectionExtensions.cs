namespace Braretia {
    static class DirectionExtensions {
        public static int TurnsFrom(this MazePanel.Direction thisDir, MazePanel.Direction thatDir) {
            // Difference of enum values, which run clockwise: LEFT to UP gives 3 - 2 = 1 right
            // turn.
            int turns = (int) thatDir - (int) thisDir;

            // Change turns to be positive
            turns = (turns + 4) % 4;

            // Use left instead of right turns
            if (turns == 3) {
                turns = 1;
            }

            return turns;
        }
    }
}
