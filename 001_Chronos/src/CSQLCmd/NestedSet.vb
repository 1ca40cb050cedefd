Namespace CSQLCmd
''' <summary>
''' Holds MySQL scripts for a nested-set tree whose table name arrives as the first "?" parameter;
''' the name is spliced into each statement with CONCAT and run through PREPARE/EXECUTE, because an
''' identifier cannot be bound as a value.
''' </summary>
Friend Class NestedSet

    ''' <summary>
    ''' Pairs each node with every row whose lft..rgt range contains it, itself included, so
    ''' COUNT(*)-1 is its depth. For example, root (1,4) and child (2,3) give the child two matches,
    ''' so it gets Level 1.
    ''' </summary>
    Public Shared ReadOnly GetNestedSet As String = "

SET @Table=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @s = CONCAT('
    
     SELECT
        n.ID,
        n.LFT,
        n.RGT,
        n.Name,
        COUNT(*)-1 AS Level
    FROM ',@Table,' AS n, ',@Table,' AS p
    WHERE n.lft BETWEEN p.lft AND p.rgt
    GROUP BY n.lft
    ORDER BY n.lft
    
'); 
PREPARE stmt FROM @s; 
EXECUTE stmt;

;

        "

    ''' <summary>
    ''' Opens a gap of 2 at the given RGT and inserts the node at (RGT, RGT+1). With parent (1,2)
    ''' and RGT=2, the parent becomes (1,4) and the new child (2,3).
    ''' </summary>
    Public Shared ReadOnly SetNode As String = "

SET @Table=?;
SET @RGT=?;
SET @NodeName=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SET @s = CONCAT('
    UPDATE ',@Table,' SET rgt=rgt+2 WHERE rgt >= ',@RGT,' ORDER BY rgt DESC'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt;

SET @s = CONCAT('
    UPDATE ',@Table,' SET lft=lft+2 WHERE lft > ',@RGT,' ORDER BY lft DESC'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt;

SET @RGT1=@RGT+1;
SET @s = CONCAT(
    'INSERT INTO ',
    @Table,
    ' (name,lft,rgt) VALUES (?,?,?)'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt USING @NodeName, @RGT, @RGT1;

;

        "

    ''' <summary>
    ''' Removes the node and its whole subtree, then closes the gap of width RGT-LFT+1. Deleting
    ''' (2,5) shifts (6,7) to (2,3).
    ''' </summary>
    Public Shared ReadOnly DelNode As String = "

SET @Table=?;
SET @LFT=?;
SET @RGT=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

#Delete Node
SET @s = CONCAT(
    'DELETE FROM ',
    @Table,
    ' WHERE lft BETWEEN ',
    @LFT,
    ' AND ',
    @RGT
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt;

#Update LFT
SET @s = CONCAT(
    'UPDATE ',
    @Table,
    ' SET lft=lft-ROUND((',
    @RGT,
    '-',
    @LFT,
    '+1)) WHERE lft>',
    @RGT,' ORDER BY lft DESC'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt;

#Update RGT
SET @s = CONCAT(
    'UPDATE ',
    @Table,
    ' SET rgt=rgt-ROUND((',
    @RGT,
    '-',
    @LFT,
    '+1)) WHERE rgt>',
    @RGT,' ORDER BY rgt DESC'
    ); 
PREPARE stmt FROM @s; 
EXECUTE stmt;

;

        "

End Class
End Namespace
