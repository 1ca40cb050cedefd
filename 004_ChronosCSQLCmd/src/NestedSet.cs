/*
 * Builds nested-set commands for a table named at run time. The name is backtick-quoted with inner
 * backticks doubled, spliced into a statement and run through PREPARE and EXECUTE.
 */
namespace Chronos.CSQLCmd
{
    public static class NestedSet
    {

        /// <summary>
        /// Level is the number of enclosing nodes minus the node itself. With root (1,4) and child
        /// (2,3), the child matches twice and gets level 1.
        /// </summary>
        public static readonly string GetNestedSet = @"

SET @Table=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @t = CONCAT('`', REPLACE(@Table,'`','``'), '`');

SET @s = CONCAT('
    
     SELECT
        n.ID,
        n.LFT,
        n.RGT,
        n.Name,
        COUNT(*)-1 AS Level
    FROM ',@t,' AS n, ',@t,' AS p
    WHERE n.lft BETWEEN p.lft AND p.rgt
    GROUP BY n.lft
    ORDER BY n.lft
    
'); 
PREPARE stmt FROM @s; 
EXECUTE stmt;

;

        ";

        /// <summary>
        /// Opens a gap of 2 at the given rgt and places the node there, so passing a parent's rgt
        /// adds a last child. Example: root (1,2) becomes (1,4), and the new node gets (2,3).
        /// </summary>
        public static readonly string SetNode = @"

SET @Table=?;
SET @RGT=?;
SET @NodeName=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @t = CONCAT('`', REPLACE(@Table,'`','``'), '`');

SET @s = CONCAT('
    UPDATE ',@t,' SET rgt=rgt+2 WHERE rgt >= ? ORDER BY rgt DESC'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt USING @RGT;

SET @s = CONCAT('
    UPDATE ',@t,' SET lft=lft+2 WHERE lft > ? ORDER BY lft DESC'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt USING @RGT;

SET @RGT1 = @RGT+1;

SET @s = CONCAT(
    'INSERT INTO ',
    @t,
    ' (name,lft,rgt) VALUES (?,?,?)'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt USING @NodeName, @RGT, @RGT1;

;

        ";

        /// <summary>
        /// Shifts later bounds down by the subtree width rgt-lft+1. Deleting (2,3) under root (1,4)
        /// leaves root (1,2).
        /// </summary>
        public static readonly string DelNode = @"

SET @Table=?;
SET @LFT=?;
SET @RGT=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @t = CONCAT('`', REPLACE(@Table,'`','``'), '`');

#Delete Node
SET @s = CONCAT(
    'DELETE FROM ',
    @t,
    ' WHERE lft BETWEEN ? AND ?'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt USING @LFT, @RGT;

#Update LFT
SET @s = CONCAT(
    'UPDATE ',
    @t,
    ' SET lft=lft-ROUND((?-?+1)) WHERE lft>? ORDER BY lft DESC'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt USING @RGT, @LFT, @RGT;

#Update RGT
SET @s = CONCAT(
    'UPDATE ',
    @t,
    ' SET rgt=rgt-ROUND((?-?+1)) WHERE rgt>? ORDER BY rgt DESC'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt USING @RGT, @LFT, @RGT;

;

        ";


    }
}
