-- The game database's table that DatabaseManager.InsertReport writes: the points of a user's
-- session. (The accounts' tables are named by the login and register's own SQL.)
CREATE TABLE IF NOT EXISTS reports (
    id INT AUTO_INCREMENT PRIMARY KEY,
    username VARCHAR(255),
    session VARCHAR(255),
    points BIGINT,
    reported DATETIME
);
