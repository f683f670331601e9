CREATE OR ALTER PROCEDURE Finproc_ShrinkDBSize
    @DBName nvarchar(20)
AS
-- Called at every start in network mode with the database's name: frees unused space.
DBCC SHRINKDATABASE (@DBName)
